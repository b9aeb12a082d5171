' Serializable, bindable collection of application question objects that also describes how those
' objects map onto the APP_QUESTION table. The constructors only forward to
' BusinessObjectCollection. InitializeClass sets the collection's name and namespace, and resolves
' the concrete list and item types from their interfaces through [Global].App. InitializeSchema
' then builds the column and relationship metadata, and it reads _ListInterface, so
' InitializeClass must have set that field first. The typed Fill, Add, AddNew, CreateNew and
' Remove members wrap the base collection's untyped calls and cast their results to
' IApplicationQuestion.
Option Strict On
Option Explicit On
Option Infer On
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo

    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of Application Question objects")>
    <System.ComponentModel.ListBindable(True)>
    Public Class ApplicationQuestions
		Inherits BusinessObjectCollection
		Implements IApplicationQuestions

#Region " Constructors "

        ''' <summary>
        ''' None of the constructors sets any state of its own, so setup for this type lives in the
        ''' InitializeClass and InitializeSchema overrides rather than here.
        ''' </summary>
        Sub New()
			MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and organization unit identifiers go unchanged to the base constructor.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' A name passed here is kept, because InitializeClass falls back to "ApplicationQuestions"
        ''' only when Name is empty.
        ''' </summary>
        Sub New(ByVal Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' This is the serialization constructor signature that pairs with the Serializable
        ''' attribute; the stored info and context go unchanged to the base so a deserialized
        ''' collection is rebuilt there.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                          ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region

#Region " Colection stuff "

		''' <summary>
		''' Me.Name.Length is read directly, so Name must not be Nothing when this runs, or the
		''' check throws before any default is applied.
		''' </summary>
		Protected Overrides Sub InitializeClass()

            If Me.Name.Length = 0 Then Me.Name = "ApplicationQuestions"
            CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

			' The concrete types are not fixed here; GetAPITypeForInterface looks them up at
			' runtime from the interface types, for both the list and each item.
			_ListInterface = GetType(IApplicationQuestions)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(IApplicationQuestion)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		''' <summary>
		''' Shadows the base Item with a typed version that returns Nothing for an out-of-range
		''' index instead of throwing. For example, with three items, indexes 0 to 2 return the cast
		''' element, while 3 or -1 return Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Int32) As IApplicationQuestion
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(Me(nIndex), IApplicationQuestion)
				Else
					Return Nothing
				End If
			End Get
		End Property

#End Region

#Region " Fill methods "

		''' <summary>
		''' Reset clears any earlier criteria, so the fill matches on this one key only. The Int64
		''' is turned into text with CStr, so 42 becomes "42", and the parameterless Fill then runs
		''' with that filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ApplicationQuestionId As Int64) Implements IApplicationQuestions.Fill

            Filter.Reset()
            Filter.Add("ApplicationQuestionId", CStr(ApplicationQuestionId))
            Me.Fill()

		End Sub


#End Region

#Region " Add/New methods "

		''' <summary>
		''' The returned index is Count - 1 after the base add, which is the new item's position
		''' when the base appends it; for example, adding to a list of two returns 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IApplicationQuestion) As Int32 Implements IApplicationQuestions.Add

			MyBase.Add(Item)
			Return Me.Count - 1

		End Function

		''' <summary>
		''' Casts whatever the base AddNew produces, so the configured item type must implement
		''' IApplicationQuestion or the CType fails.
		''' </summary>
		Public Overloads Function AddNew() As IApplicationQuestion Implements IApplicationQuestions.AddNew

			Return CType(MyBase.AddNew(), IApplicationQuestion)

		End Function

		''' <summary>
		''' Sets IsNewObjectFlag on the freshly created object before returning it in its typed
		''' form.
		''' </summary>
		Public Overloads Function CreateNew() As IApplicationQuestion Implements IApplicationQuestions.CreateNew

			Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
			NewObject.IsNewObjectFlag = True
			Return CType(NewObject, IApplicationQuestion)

		End Function

		Public Overloads Sub Remove(ByVal Item As IApplicationQuestion) Implements IApplicationQuestions.Remove

			MyBase.Remove(Item)

		End Sub

#End Region

#Region " Move methods "

		''' <summary>
		''' Every call throws NotImplementedException, so callers need the base layer's Move rather
		''' than this one.
		''' </summary>
		Public Overridable Overloads Sub Move(ByVal ApplicationQuestionId As Int64, ByVal MoveUp As Boolean) Implements IApplicationQuestions.Move

			Throw New System.NotImplementedException(" Move is not implemeted in the generated layer.  Please use the base layer method.")

		End Sub


#End Region

#Region "Schema Mapping"

		''' <summary>
		''' Builds a single Schema for the APP_QUESTION table. It adds one property description per
		''' column, in the order written, and ends with one collection property; the whole schema is
		''' registered with Schemas only at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()


			'Define Schema for this object

			Dim Schema As ISchema
			Schema = New Schema

			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Application Question"
			Schema.TableName = "APP_QUESTION"
			' CBool("False") evaluates to False, so primary search groups are not used for this
			' schema.
			Schema.UsePrimarySearchGroup = CBool("False")
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			' The key column is first in key order, numbered automatically with the number
			' generated up front, and read-only on update. Its range of 0 to 999999999999 allows
			' at most twelve digits.
			Dim Property_ApplicationQuestionId As LongValuePropertyInfo
			Property_ApplicationQuestionId = New LongValuePropertyInfo()
			With Property_ApplicationQuestionId
				.Name = "ApplicationQuestionId"
				.ColumnName = "APP_QUESTION_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Application Question Id"
				.Description = "Application Question Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.HighestPriority
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(Property_ApplicationQuestionId)
			' The code is required and limited to 24 characters.
			Dim Property_ApplicationQuestionCode As StringValuePropertyInfo
			Property_ApplicationQuestionCode = New StringValuePropertyInfo()
			With Property_ApplicationQuestionCode
				.Name = "ApplicationQuestionCode"
				.ColumnName = "APP_QUESTION_CODE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Application Question"
				.Description = "Application "
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 24
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			Schema.Add(Property_ApplicationQuestionCode)
			' Organization and organization unit ids are both required, at most 8 characters and
			' marked for uppercase capitalization.
			Dim Property_OrganizationId As StringValuePropertyInfo
			Property_OrganizationId = New StringValuePropertyInfo()
			With Property_OrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(Property_OrganizationId)
			Dim Property_OrganizationUnitId As StringValuePropertyInfo
			Property_OrganizationUnitId = New StringValuePropertyInfo()
			With Property_OrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(Property_OrganizationUnitId)
			Dim Property_QuestionText As StringValuePropertyInfo
			Property_QuestionText = New StringValuePropertyInfo()
			With Property_QuestionText
				.Name = "QuestionText"
				.ColumnName = "QUESTION_TEXT"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Question Text"
				.Description = "Question Text"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 255
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "LONG_DESCRIPTION"
			End With
			Schema.Add(Property_QuestionText)
			' Sort order is required but defaults to 0, so a new row has a value even if none is
			' set.
			Dim Property_SortOrder As LongValuePropertyInfo
			Property_SortOrder = New LongValuePropertyInfo()
			With Property_SortOrder
				.Name = "SortOrder"
				.ColumnName = "SORT_ORDER"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Sort Order"
				.Description = "Sort Order"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "SORT_ORDER"
			End With
			Schema.Add(Property_SortOrder)
			Dim Property_StartDate As DateValuePropertyInfo
			Property_StartDate = New DateValuePropertyInfo()
			With Property_StartDate
				.Name = "StartDate"
				.ColumnName = "START_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Start Date"
				.Description = "Start Date"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Property_StartDate)
			' Unlike StartDate, EndDate is not marked required, so a question may have no end
			' date.
			Dim Property_EndDate As DateValuePropertyInfo
			Property_EndDate = New DateValuePropertyInfo()
			With Property_EndDate
				.Name = "EndDate"
				.ColumnName = "END_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "End Date"
				.Description = "End Date"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Property_EndDate)
			Dim Property_ActiveFlag As BooleanValuePropertyInfo
			Property_ActiveFlag = New BooleanValuePropertyInfo()
			With Property_ActiveFlag
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Active"
				.Description = "Active"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			Schema.Add(Property_ActiveFlag)
			' A new question defaults to requiring an answer (True) and to allowing only a single
			' answer (AllowMultipleAnswersFlag False).
			Dim Property_AnswerRequiredFlag As BooleanValuePropertyInfo
			Property_AnswerRequiredFlag = New BooleanValuePropertyInfo()
			With Property_AnswerRequiredFlag
				.Name = "AnswerRequiredFlag"
				.ColumnName = "ANSWER_REQUIRED_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Answer Required"
				.Description = "Answer Required"
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			Schema.Add(Property_AnswerRequiredFlag)
			Dim Property_AllowMultipleAnswersFlag As BooleanValuePropertyInfo
			Property_AllowMultipleAnswersFlag = New BooleanValuePropertyInfo()
			With Property_AllowMultipleAnswersFlag
				.Name = "AllowMultipleAnswersFlag"
				.ColumnName = "ALLOW_MULTIPLE_ANSWERS_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Allow Multiple Answers"
				.Description = "Allow Multiple Answers"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			Schema.Add(Property_AllowMultipleAnswersFlag)
			Dim Property_AddedBy As StringValuePropertyInfo
			Property_AddedBy = New StringValuePropertyInfo()
			With Property_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(Property_AddedBy)
			Dim Property_AddedOn As DateValuePropertyInfo
			Property_AddedOn = New DateValuePropertyInfo()
			With Property_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' System.DateTime.Today.Date is evaluated when InitializeSchema runs. The default
				' is therefore midnight of that day, not the day a record is later saved.
				.DefaultValue = System.DateTime.Today.Date
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Property_AddedOn)
			Dim Property_ChangedBy As StringValuePropertyInfo
			Property_ChangedBy = New StringValuePropertyInfo()
			With Property_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(Property_ChangedBy)
			Dim Property_ChangedOn As DateValuePropertyInfo
			Property_ChangedOn = New DateValuePropertyInfo()
			With Property_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(Property_ChangedOn)
			' The concurrency id is stored as text of at most 9 characters, with "0" as its
			' default.
			Dim Property_ConcurrencyId As StringValuePropertyInfo
			Property_ConcurrencyId = New StringValuePropertyInfo()
			With Property_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = "0"
				.MaxLength = 9
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(Property_ConcurrencyId)
			' In these code parameters, the third argument is True exactly where the value names
			' another property or column of this schema, such as Subsystem or
			' ANSWER_VALIDATION_CODE. It is False where the value is a fixed code, such as
			' QUESTION_CATEGORY.
			Dim Property_QuestionCategoryCode As CodePropertyInfo
			Property_QuestionCategoryCode = New CodePropertyInfo()
			With Property_QuestionCategoryCode
				.Name = "QuestionCategoryCode"
				.ColumnName = "QUESTION_CATEGORY_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Question Category"
				.Description = "Question Category"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "QUESTION_CATEGORY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))

			End With
			Schema.Add(Property_QuestionCategoryCode)
			Dim Property_AnswerTypeCode As CodePropertyInfo
			Property_AnswerTypeCode = New CodePropertyInfo()
			With Property_AnswerTypeCode
				.Name = "AnswerTypeCode"
				.ColumnName = "ANSWER_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Answer Type"
				.Description = "Answer Type"
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				' Answer type, unlike the category and validation codes, uses the fixed subsystem
				' "APP" rather than the row's own Subsystem value.
				.Parameters.Add(New CodeParameter("Type", "QUESTION_ANSWER_TYPE", False))
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			End With
			Schema.Add(Property_AnswerTypeCode)
			Dim Property_AnswerValidationCode As CodePropertyInfo
			Property_AnswerValidationCode = New CodePropertyInfo()
			With Property_AnswerValidationCode
				.Name = "AnswerValidationCode"
				.ColumnName = "ANSWER_VALIDATION_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Answer Validation"
				.Description = "Answer Validation"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "QUESTION_ANSWER", False))
                .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))

			End With
            Schema.Add(Property_AnswerValidationCode)
			' The default answer uses AppSubcode and takes three parameters. The third points at
			' ANSWER_VALIDATION_CODE, so its valid values depend on the answer validation code
			' chosen for the same row.
			Dim Property_DefaultAnswerSubcode As CodePropertyInfo
			Property_DefaultAnswerSubcode = New CodePropertyInfo()
			With Property_DefaultAnswerSubcode
                .Name = "DefaultAnswerSubcode"
                .ColumnName = "DEFAULT_ANSWER_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Default Answer Subcode"
                .Description = "Default Answer Subcode"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "QUESTION_ANSWER", False))
                .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
                .Parameters.Add(New CodeParameter("Code", "ANSWER_VALIDATION_CODE", True))
            End With
			Schema.Add(Property_DefaultAnswerSubcode)
			' Subsystem has no code parameters of its own; other code properties here refer to it
			' by name.
			Dim Property_Subsystem As CodePropertyInfo
			Property_Subsystem = New CodePropertyInfo()
			With Property_Subsystem
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
			Schema.Add(Property_Subsystem)
			Dim Property_PresentationCode As CodePropertyInfo
			Property_PresentationCode = New CodePropertyInfo()
			With Property_PresentationCode
				.Name = "PresentationCode"
				.ColumnName = "PRESENTATION_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "When to Present"
				.Description = ""
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				' The parameters are added as Subsystem then Type, the reverse of the other code
				' properties; both are fixed values.
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New CodeParameter("Type", "PRESENTATION", False))
			End With
			Schema.Add(Property_PresentationCode)
			' A one-to-many child collection of IApplicationProductQuestions with no column of its
			' own. Children are linked by matching ApplicationQuestionId on both sides, with the
			' value propagated on update only.
			Dim Property_QuestionProduct As ListPropertyInfo
			Property_QuestionProduct = New ListPropertyInfo()
			With Property_QuestionProduct
				.Name = "QuestionProduct"
				.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationProductQuestions)
				.PropertyType = Enumerations.PropertyTypeEnum.CollectionProperty
				.Caption = "QuestionProduct"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationProductQuestions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ApplicationQuestionId", "ApplicationQuestionId", True, Enumerations.ValuePropogationFlags.UpdateOnly))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

			End With
			Schema.Add(Property_QuestionProduct)
			' Registers the finished schema; none of the property descriptions added above are
			' part of Schemas until this call.
			Schemas.Add(Schema)

		End Sub
#End Region

#Region " Custom Shared Property Descriptors Method "
        ''' <summary>
        ''' Shared, so no collection instance is needed. It resolves the concrete item type and
        ''' looks for a public static PropertyDescriptors method, including inherited ones via
        ''' FlattenHierarchy. If one exists, it is invoked with no arguments and its result is
        ''' returned; otherwise TypeDescriptor.GetProperties supplies the standard descriptors for
        ''' that type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim concreteType As Type = [Global].App.GetAPITypeForInterface(GetType(IApplicationQuestion))
            Dim mi As System.Reflection.MethodInfo = concreteType.GetMethod("PropertyDescriptors",
                                                                            Reflection.BindingFlags.Public Or
                                                                            Reflection.BindingFlags.Static Or
                                                                            Reflection.BindingFlags.FlattenHierarchy)

            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(concreteType)
            Else
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class

End Namespace
