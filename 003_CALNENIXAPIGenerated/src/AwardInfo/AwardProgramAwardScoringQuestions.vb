' Defines a bindable, serializable collection of award scoring questions built on
' BusinessObjectCollection, with typed wrappers that cast between
' IAwardProgramAwardScoringQuestion and the base's IBusinessObject. InitializeClass records the
' list and item interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then reads the list interface's full name and builds a Schema that maps each
' item property to a column of the AWD_PROGRAM_AWARD_SCORING_QUESTION table, with its limits,
' defaults and code lookups. Loading by id goes through the shared Filter before the base Fill
' runs, and a shared PropertyDescriptors function exposes the item type's descriptors to
' presentation layers.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace AwardInfo

''' <summary>
'''  A collection of Award Program Award Scoring Question objects
''' </summary>
<Serializable(), Description("A collection of Award Program Award Scoring Question objects")> _
<Bindable(True), ListBindable(True)> _
Public Class AwardProgramAwardScoringQuestions
  Inherits BusinessObjectCollection
  Implements IAwardProgramAwardScoringQuestions

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Scopes the collection to an organization and an organization unit by handing both ids to the
  ''' base; the schema below limits each id to 8 uppercase characters.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  ''' <summary>
  ''' Creates a collection object with the specified key and parent object.
  ''' </summary>
  ''' <param name="Name">The key value associated with the object</param>
  ''' <param name="ParentObject">The parent for this object</param>
  ''' <remarks>This constructor would be used when a child collection is being created</remarks>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub
  ''' <summary>
  ''' Creates a collection object based upon the serialization data
  ''' </summary>
  ''' <param name="info">The serialization information to be used to load the objects content</param>
  ''' <param name="context">The streaming context to be used to de-serialize</param>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

  ''' <summary>
  ''' Initializes information about the owning class definition
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' A name supplied through the (Name, ParentObject) constructor is kept, so child collections
    ' keep their key; the class name is only the fallback when no name was given.
    If Name.Length = 0 Then
      Name = "AwardProgramAwardScoringQuestions"
    End If
    ' The list and item types are resolved at runtime from their interfaces, so App's
    ' interface-to-type mapping decides which concrete classes stand behind this collection and
    ' its items.
    CALNENIXNamespace = Enumerations.NamespaceEnum.AwardInfo
    ' InitializeSchema reads _ListInterface.FullName for the schema name, so this assignment has
    ' to happen before the schema is built.
    _ListInterface = GetType(IAwardProgramAwardScoringQuestions)
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IAwardProgramAwardScoringQuestion)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAwardProgramAwardScoringQuestion Implements IAwardProgramAwardScoringQuestions.Item
    Get
      ' Indexes outside 0 to Items.Count - 1 yield Nothing instead of throwing; with three items,
      ' index 2 returns the last one and index 3 or -1 returns Nothing.
      If nIndex < 0 Or nIndex >= Items.Count Then
        Return Nothing
      End If
      ' DirectCast needs each stored item to implement the item interface; any other object in
      ' Items would raise an InvalidCastException here.
      Return DirectCast(Items(nIndex), IAwardProgramAwardScoringQuestion)
    End Get
  End Property


  Public Overridable Overloads Sub Fill(ByVal AwardProgramAwardScoringQuestionId As Int64) Implements IAwardProgramAwardScoringQuestions.Fill
    ' Clearing the filter first keeps criteria from an earlier load from narrowing this one, so
    ' only the id condition is present when the base Fill runs.
    Filter.Reset()
    ' The Int64 key is passed as text, so an id of 42 becomes the filter value "42" on the
    ' AwardProgramAwardScoringQuestionId property.
    Filter.Add("AwardProgramAwardScoringQuestionId", CStr(AwardProgramAwardScoringQuestionId))
    ' Calls the parameterless base Fill, which runs after the Filter has been set up above.
    Fill()
  End Sub

  Public Overloads Function Add(ByVal Item As IAwardProgramAwardScoringQuestion) As Integer Implements IAwardProgramAwardScoringQuestions.Add
    ' The item is widened to IBusinessObject so the base overload is chosen, not this typed one.
    MyBase.Add(CType(Item, IBusinessObject))
    ' Reports Count - 1, the last position, as the result; if the collection held two items before
    ' the call, the value returned is 2.
    Return Count - 1
  End Function

  Public Shadows Function AddNew() As IAwardProgramAwardScoringQuestion Implements IAwardProgramAwardScoringQuestions.AddNew
    ' Shadows hides the base AddNew from callers that use this class, so they receive the typed
    ' item instead of a base object.
    Return CType(MyBase.AddNew, IAwardProgramAwardScoringQuestion)
  End Function

  Public Overloads Function CreateNew() As IAwardProgramAwardScoringQuestion Implements IAwardProgramAwardScoringQuestions.CreateNew
    Dim child As IBusinessObject
    ' The child comes from BaseCreateNew, and this method makes no Add call of its own.
    child = MyBase.BaseCreateNew()
    ' The child is flagged with IsNewObjectFlag before it is returned, unlike the object that
    ' AddNew returns.
    child.IsNewObjectFlag = True
    Return CType(child, IAwardProgramAwardScoringQuestion)
  End Function

  Public Overloads Sub Remove(ByVal Item As IAwardProgramAwardScoringQuestion) Implements IAwardProgramAwardScoringQuestions.Remove
    ' Same cast as Add so that the base Remove overload handles the item.
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub


  ''' <summary>
  ''' Initializes information about the owned objects
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    ' Each property below is described once, with its column, .NET type, caption, limits and
    ' lookup parameters, and is collected into this single schema.
    Dim schema As ISchema
    schema = New Schema
    ' _ListInterface is set only in InitializeClass; if this ran first, FullName would be read
    ' from Nothing and fail.
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "Award Program Award Scoring Question"
    schema.TableName = "AWD_PROGRAM_AWARD_SCORING_QUESTION"
    schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim longValuePropertyInfo As LongValuePropertyInfo
    longValuePropertyInfo = New LongValuePropertyInfo
    With longValuePropertyInfo
      .Name = "AwardProgramAwardScoringQuestionId"
      .ColumnName = "AWD_PROGRAM_AWARD_SCORING_QUESTION_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Award Program Award Scoring Question Id"
      .Description = "Award Program Award Scoring Question Id"
      .IsValueType = True
      ' The key id is auto-numbered, with its number generated upfront, and cannot be changed on
      ' update; KeyPosition 1 makes it the first and only key column declared here.
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MinValue = 0
      ' Twelve nines, so ids run from 0 to 999999999999; the other Int64 ids with a MaxValue use
      ' the same ceiling.
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(longValuePropertyInfo)

    Dim stringValuePropertyInfo As StringValuePropertyInfo
    stringValuePropertyInfo = New StringValuePropertyInfo
    With stringValuePropertyInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Organization Id"
      .Description = "Organization Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      ' Both organization ids are required, hold at most 8 characters and are kept uppercase,
      ' matching the values the (OrgId, OrgUnitId) constructor passes on.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    schema.Add(stringValuePropertyInfo)

    stringValuePropertyInfo = New StringValuePropertyInfo
    With stringValuePropertyInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Organization Unit Id"
      .Description = "Organization Unit Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    schema.Add(stringValuePropertyInfo)

    longValuePropertyInfo = New LongValuePropertyInfo
    With longValuePropertyInfo
      .Name = "AwardId"
      .ColumnName = "AWARD_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Award Id"
      .Description = "Award Id"
      .IsValueType = True
      .IsRequired = True
      ' Like the key, AwardId cannot be changed on update, so a saved question stays with the
      ' award it was created for.
      .IsReadOnly.OnUpdate = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(longValuePropertyInfo)

    Dim integerValuePropertyInfo As IntegerValuePropertyInfo
    integerValuePropertyInfo = New IntegerValuePropertyInfo
    With integerValuePropertyInfo
      .Name = "SortOrder"
      .ColumnName = "SORT_ORDER"
      .Type = GetType(Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Sort Order"
      .Description = "Sort Order"
      .IsValueType = True
      .IsRequired = True
      ' SortOrder is required but defaults to 0 and accepts 0 to 99999.
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 99999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "SORT_ORDER"
    End With
    schema.Add(integerValuePropertyInfo)

    stringValuePropertyInfo = New StringValuePropertyInfo
    With stringValuePropertyInfo
      .Name = "Description"
      .ColumnName = "DESCRIPTION"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Description"
      .Description = "The text of the question"
      .IsValueType = True
      .IsRequired = True
      ' The question text is required and capped at 500 characters.
      .MaxLength = 500
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "QUESTION_TEXT"
    End With
    schema.Add(stringValuePropertyInfo)

    Dim booleanValuePropertyInfo As BooleanValuePropertyInfo
    booleanValuePropertyInfo = New BooleanValuePropertyInfo
    With booleanValuePropertyInfo
      .Name = "AnswerRequiredFlag"
      .ColumnName = "ANSWER_REQUIRED_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Answer Required"
      .Description = "Identifies whether the reviewer is required to supply a response to the question."
      .IsValueType = True
      ' The three YES_NO flags set no IsRequired and rely on defaults instead; this one and
      ' AllowCommentsFlag start True.
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    schema.Add(booleanValuePropertyInfo)

    integerValuePropertyInfo = New IntegerValuePropertyInfo
    With integerValuePropertyInfo
      .Name = "MaxCharacterCount"
      .ColumnName = "MAX_CHARACTER_COUNT"
      .Type = GetType(Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Max Character Count"
      .Description = "If the answer type is Ã¢â" & ChrW(&H82) & "¬Ë" & ChrW(&H9C) & "TEXTÃ¢â" & ChrW(&H82) & "¬â" & ChrW(&H84) & "¢ or Ã¢â" & ChrW(&H82) & "¬Ë" & ChrW(&H9C) & "TEXT_EDITORÃ¢â" & ChrW(&H82) & "¬â" & ChrW(&H84) & "¢, allows the user to define a maximum number of characters for the answer"
      .IsValueType = True
      .IsRequired = True
      ' MaxCharacterCount is required, defaults to 0 and accepts 0 to 2000.
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 2000
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "COUNT_SMALL"
    End With
    schema.Add(integerValuePropertyInfo)

    booleanValuePropertyInfo = New BooleanValuePropertyInfo
    With booleanValuePropertyInfo
      .Name = "AllowMultipleResponsesFlag"
      .ColumnName = "ALLOW_MULTIPLE_RESPONSES_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Allow Multiple Answers"
      .Description = "Identifies whether the reviewer can supply multiple responses to the question."
      .IsValueType = True
      ' AllowMultipleResponsesFlag is the only flag here that defaults to False.
      .DefaultValue = False
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    schema.Add(booleanValuePropertyInfo)

    booleanValuePropertyInfo = New BooleanValuePropertyInfo
    With booleanValuePropertyInfo
      .Name = "AllowCommentsFlag"
      .ColumnName = "ALLOW_COMMENTS_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Allow Comments"
      .Description = "Identifies whether the reviewer can clarify their response with additional comments"
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    schema.Add(booleanValuePropertyInfo)

    stringValuePropertyInfo = New StringValuePropertyInfo
    With stringValuePropertyInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      ' AddedBy and AddedOn are required while ChangedBy and ChangedOn are not, so a row can be
      ' saved with only the added audit pair filled in.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    schema.Add(stringValuePropertyInfo)

    Dim dateValuePropertyInfo As DateValuePropertyInfo
    dateValuePropertyInfo = New DateValuePropertyInfo
    With dateValuePropertyInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      ' DateTime.Today.Date is evaluated when InitializeSchema runs, so the default is midnight of
      ' that day with a zero time part, not the moment an item is created.
      .DefaultValue = DateTime.Today.Date
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    schema.Add(dateValuePropertyInfo)

    stringValuePropertyInfo = New StringValuePropertyInfo
    With stringValuePropertyInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    schema.Add(stringValuePropertyInfo)

    dateValuePropertyInfo = New DateValuePropertyInfo
    With dateValuePropertyInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    schema.Add(dateValuePropertyInfo)

    longValuePropertyInfo = New LongValuePropertyInfo
    With longValuePropertyInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      ' ConcurrencyId is required, defaults to 0 and shares the 0 to 999999999999 range.
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    schema.Add(longValuePropertyInfo)

    longValuePropertyInfo = New LongValuePropertyInfo
    With longValuePropertyInfo
      .Name = "AwardProgramAwardReviewProcessId"
      .ColumnName = "AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Data
      .Caption = "Award Review Process Id"
      .Description = ""
      .IsValueType = True
      ' The review process id is required but, unlike the other Int64 ids, has no MinValue or
      ' MaxValue.
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(longValuePropertyInfo)

    Dim codePropertyInfo As CodePropertyInfo
    codePropertyInfo = New CodePropertyInfo
    With codePropertyInfo
      .Name = "ReviewStageCode"
      .ColumnName = "REVIEW_STAGE_CODE"
      .IsValueType = True
      ' Code properties are typed AppCode and use PropertyTypeEnum.Code; their SUBSYSTEM and TYPE
      ' parameters select the code list, here AWD and REVIEW_STAGE.
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Review Stage"
      .Description = "The review stage for which the question is being defined."
      ' ReviewStageCode and AnswerTypeCode are the two required code properties; QuestionTypeCode,
      ' AnswerValidationCode and DefaultAnswerSubcode are optional.
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
      .Parameters.Add(New CodeParameter("TYPE", "REVIEW_STAGE", False))
    End With
    schema.Add(codePropertyInfo)

    codePropertyInfo = New CodePropertyInfo
    With codePropertyInfo
      .Name = "QuestionTypeCode"
      .ColumnName = "QUESTION_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Question Type"
      .Description = "A code that is used to group/sort questions."
      .AccessModifier = Enumerations.AccessModifiers.Public
      ' The same two parameters as above, listed TYPE first, pick the AWD QUESTION_TYPE list.
      .Parameters.Add(New CodeParameter("TYPE", "QUESTION_TYPE", False))
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
    End With
    schema.Add(codePropertyInfo)

    codePropertyInfo = New CodePropertyInfo
    With codePropertyInfo
      .Name = "AnswerTypeCode"
      .ColumnName = "ANSWER_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Answer Type"
      .Description = "Identifies the type of answer that is to be provided to the question.  Valid values are CHECKBOX, DATE, DROP_DOWN, RADIO_BUTTON, TEXT_BOX and TEXT_EDITOR. "
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      ' AnswerTypeCode is the only code property that takes its list from the APP subsystem; the
      ' others use AWD.
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "APP", False))
      .Parameters.Add(New CodeParameter("TYPE", "QUESTION_ANSWER_TYPE", False))
    End With
    schema.Add(codePropertyInfo)

    codePropertyInfo = New CodePropertyInfo
    With codePropertyInfo
      .Name = "AnswerValidationCode"
      .ColumnName = "ANSWER_VALIDATION_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Answer Validation"
      .Description = "If the answer type is RADIO_BUTTON or DROP_DOWN, allows the user to select the validation code, which is an App_Code record where App_Code. SUBSYSTEM = Ã¢â" & ChrW(&H82) & "¬Ë" & ChrW(&H9C) & "AWDÃ¢â" & ChrW(&H82) & "¬â" & ChrW(&H84) & "¢ and App_Code. TYPE = SCORING_ANSWER. The user will select an an answer from App_Subcode. The OPTION_1 column for App__Subcode records should be set to a numeric value which will be used to calculate total, average and median scores."
      .AccessModifier = Enumerations.AccessModifiers.Public
      ' AnswerValidationCode and DefaultAnswerSubcode share the AWD SCORING_ANSWER parameters,
      ' linking the validation code to the subcodes offered as default answers.
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
      .Parameters.Add(New CodeParameter("TYPE", "SCORING_ANSWER", False))
    End With
    schema.Add(codePropertyInfo)

    codePropertyInfo = New CodePropertyInfo
    With codePropertyInfo
      .Name = "DefaultAnswerSubcode"
      .ColumnName = "DEFAULT_ANSWER_SUBCODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      ' This is the only property typed AppSubcode rather than AppCode.
      .Type = GetType(AppSubcode)
      .Caption = "Default Answer Subcode"
      .Description = "If the answer type is drop-down, checkbox or radio button, the user can provide a default answer"
      .AccessModifier = Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
      .Parameters.Add(New CodeParameter("TYPE", "SCORING_ANSWER", False))
      ' The third parameter differs from all the others: it passes True, and its value is the
      ' ANSWER_VALIDATION_CODE column name rather than a fixed code type.
      .Parameters.Add(New CodeParameter("CODE", "ANSWER_VALIDATION_CODE", True))
    End With
    schema.Add(codePropertyInfo)

    ' The schema is registered only after every property has been added, so the base never sees it
    ' half-built.
    Schemas.Add(schema)
  End Sub

#Region " PropertyDescriptors "

	''' <summary>
	''' Gets the collection of property descriptors for the object's list class which grabs its shared property descriptor list
	''' </summary>
	''' <remarks>This function is to be used whenever you need access to the object's property descriptor(s) such as in presentation layers</remarks>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' The descriptors come from the concrete item type resolved from the item interface, so
		' they follow the same mapping as InitializeClass.
		Dim apiType As Type = App.GetAPITypeForInterface(GetType(IAwardProgramAwardScoringQuestion))
		' Searches for a public static PropertyDescriptors method, including one inherited from a
		' base class (FlattenHierarchy), so the item type's own shared list can be used.
		Dim mi As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If mi Is Nothing Then
			' Without such a method the standard TypeDescriptor reflection over the item type
			' supplies the properties.
			Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
		Else
			' Invoked with no target and no arguments because the method is static and takes no
			' parameters; the result is cast to PropertyDescriptorCollection.
			Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function

#End Region

End Class
End Namespace
