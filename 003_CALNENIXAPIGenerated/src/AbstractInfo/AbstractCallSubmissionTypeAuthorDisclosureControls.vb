' Holds a typed list of author disclosure control records for an abstract call submission type,
' and describes how they map to a database table. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then builds the column, key, code-lookup, parent-link and uniqueness metadata;
' it reads _ListInterface, so InitializeClass must have run first. Fill(id) narrows the shared
' Filter to one key before delegating to the parameterless Fill. The typed Item, Add, AddNew,
' CreateNew and Remove members cast to and from the item interface around the base collection. The
' shared PropertyDescriptors lets binding code get item properties without an instance.
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace AbstractInfo
	''' <summary>
    ''' A collection of Abstract Call Submission Type Author Disclosure Control objects
	''' </summary>
    <Serializable()>
    <Description("A collection of Abstract Call Submission Type Author Disclosure Control objects")>
    <Bindable(True)>
    <ListBindable(True)>
    Public Class AbstractCallSubmissionTypeAuthorDisclosureControls
        Inherits CALNENIX.API.Core.BusinessObjectCollection
	    Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls

		''' <summary>
		''' Parameterless constructor; all setup is left to the base collection.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers to the base collection
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A non-empty Name given here is kept by InitializeClass, which only assigns the default
        ''' name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

		''' <summary>
		''' Deserialization constructor; with the Serializable attribute it lets the collection be
		''' rebuilt from SerializationInfo by the base class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' Only fills in the default name when none was set, so a name passed through the
			' Name/ParentObject constructor is not overwritten.
			If Me.Name.Length = 0 Then Me.Name = "AbstractCallSubmissionTypeAuthorDisclosureControls"
            CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
            _ListInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls)
            ' The concrete list type is looked up from the interface instead of being named
            ' directly, so the mapping in App decides which class backs it.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls.Item
			Get
                ' Indexes below zero or at or past the count return Nothing instead of throwing;
                ' with 3 items, indexes -1 and 3 both give Nothing and index 2 gives the last
                ' item.
                If (nIndex >= 0 And nIndex < MyBase.Items.Count) Then
                    Return CType(MyBase.Item(nIndex), API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
                Else
                    Return Nothing
                End If
			End Get
		End Property

        Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeAuthorDisclosureControlId As Int64) Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls.Fill
            ' Clears earlier criteria so that the filter contains only the id condition when Fill
            ' runs.
            Me.Filter.Reset()

            Me.Filter.Add("AbstractCallSubmissionTypeAuthorDisclosureControlId", CStr(AbstractCallSubmissionTypeAuthorDisclosureControlId))
            ' Calls the parameterless Fill only after the filter has been reduced to the single
            ' key criterion built above.
            Me.Fill()
        End Sub

		Public Function Add(ByVal Item As API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl) As Integer Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls.Add
            MyBase.Add(Item)

			' Reports the new item's position as Count - 1. This index is only correct when the
			' base Add appends at the end. Adding to a list of 2 items returns 2.
			Return MyBase.Count - 1
		End Function
		
		Public Function AddNew() As API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls.AddNew
			' Returns whatever the base AddNew creates as the typed item interface.
			Return MyBase.AddNew
		End Function

		Public Function CreateNew() As API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls.CreateNew
			' Unlike AddNew, this method never calls Add itself, so a caller who wants the object
			' in the list must pass it to Add.
			Dim NewUnlinkedObject As API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' Sets the new-object flag on the created object before the caller sees it.
            NewUnlinkedObject.IsNewObjectFlag = True
            ' The IBusinessObject is converted to the item interface on return.
            Return NewUnlinkedObject
		End Function

		Public Sub Remove(ByVal Item As API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl) Implements API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls.Remove
			MyBase.Remove(Item)
		End Sub

        Protected Overrides Sub InitializeSchema()
            ' The schema is named after the list interface's full name, so InitializeClass must
            ' already have set _ListInterface. If it is still Nothing, reading FullName throws.
            Dim oSchema As API.Core.ISchema = New API.Core.Schema
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Abstract Call Submission Type Author Disclosure Control"
            oSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL"
            oSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

            ' Primary key: the only property given a KeyPosition. It is auto-numbered with the
            ' number generated upfront, required, read-only on update, and limited to 0 through
            ' 999999999999.
            Dim propInfoAbstractCallSubmissionTypeAuthorDisclosureControlId As New API.Core.LongValuePropertyInfo
            With propInfoAbstractCallSubmissionTypeAuthorDisclosureControlId
                .Name = "AbstractCallSubmissionTypeAuthorDisclosureControlId"
                .ColumnName = "ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Submission Type Author Disclosure Control Id"
                .Description = "This value property displays the system generated Abstract Call Submission Type Author Disclosure Control ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(propInfoAbstractCallSubmissionTypeAuthorDisclosureControlId)

            ' Organization and unit ids are read-only on both insert and update, limited to 8
            ' characters and forced to upper case. They also make up the first two fields of the
            ' parent link and of the unique constraint below.
            Dim propInfoOrganizationId As New API.Core.StringValuePropertyInfo
            With propInfoOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the Organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "ORG"
            End With
            oSchema.Add(propInfoOrganizationId)

            Dim propInfoOrganizationUnitId As New API.Core.StringValuePropertyInfo
            With propInfoOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "ORG"
            End With
            oSchema.Add(propInfoOrganizationUnitId)

            Dim propInfoAbstractCallCode As New API.Core.StringValuePropertyInfo
            With propInfoAbstractCallCode
                .Name = "AbstractCallCode"
                .ColumnName = "ABS_CALL_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Code"
                .Description = "This value property identifies the call for papers or call for participation related to the call submission type to which the disclosure question belongs."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(propInfoAbstractCallCode)

            Dim propInfoSubmissionTypeCode As New API.Core.StringValuePropertyInfo
            With propInfoSubmissionTypeCode
                .Name = "SubmissionTypeCode"
                .ColumnName = "SUBMISSION_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Submission Type Code"
                .Description = "This value property identifies the call submission type for which the author disclosure control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(propInfoSubmissionTypeCode)

            ' The only required free-text property, capped at 500 characters. Unlike the
            ' identifying fields it is not marked read-only, so it can be edited after insert.
            Dim propInfoQuestionText As New API.Core.StringValuePropertyInfo
            With propInfoQuestionText
                .Name = "QuestionText"
                .ColumnName = "QUESTION_TEXT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Question Text"
                .Description = "This value property displays the text of the disclosure question."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "COMMENTS_SHORT"
            End With
            oSchema.Add(propInfoQuestionText)

            ' ActiveFlag is not marked required, and it defaults to True, so new controls start
            ' active.
            Dim propInfoActiveFlag As New API.Core.BooleanValuePropertyInfo
            With propInfoActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Active Flag"
                .Description = "This value property displays whether the author disclosure flag is active. "
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propInfoActiveFlag)

            ' Audit columns: AddedOn and AddedBy are required, while ChangedOn and ChangedBy are
            ' optional. User ids are limited to 20 characters and upper-cased.
            Dim propInfoAddedOn As New API.Core.DateValuePropertyInfo
            With propInfoAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(propInfoAddedOn)

            Dim propInfoAddedBy As New API.Core.StringValuePropertyInfo
            With propInfoAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propInfoAddedBy)

            Dim propInfoChangedOn As New API.Core.DateValuePropertyInfo
            With propInfoChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(propInfoChangedOn)

            Dim propInfoChangedBy As New API.Core.StringValuePropertyInfo
            With propInfoChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "This value property displays the user ID of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propInfoChangedBy)

            ' Required concurrency value in the range 0 through 999999999999, typed with the
            ' CONCURRENCY_ID reference.
            Dim propInfoConcurrencyId As New API.Core.LongValuePropertyInfo
            With propInfoConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(propInfoConcurrencyId)

            ' Display order of the question, 0 through 999. Because it is part of the unique
            ' constraint, two questions for the same organization, unit, call and submission type
            ' cannot share a sequence number.
            Dim propInfoQuestionSequence As New API.Core.IntegerValuePropertyInfo
            With propInfoQuestionSequence
                .Name = "QuestionSequence"
                .ColumnName = "QUESTION_SEQ"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Question Sequence"
                .Description = "This value property identifies the order in which the author disclosure question will appear on the page."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "SORT_ORDER"
            End With
            oSchema.Add(propInfoQuestionSequence)

            ' AnswerRequiredFlag and AllowCommentsFlag both default to True when a control is
            ' created.
            Dim propInfoAnswerRequiredFlag As New API.Core.BooleanValuePropertyInfo
            With propInfoAnswerRequiredFlag
                .Name = "AnswerRequiredFlag"
                .ColumnName = "ANSWER_REQUIRED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Answer Required Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propInfoAnswerRequiredFlag)

            Dim propInfoAllowCommentsFlag As New API.Core.BooleanValuePropertyInfo
            With propInfoAllowCommentsFlag
                .Name = "AllowCommentsFlag"
                .ColumnName = "ALLOW_COMMENTS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Allow Comments Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propInfoAllowCommentsFlag)

            ' Required Int64 with a default of 0, so a new control starts with a count of 0 unless
            ' one is set. Unlike the id properties, it has no MinValue or MaxValue.
            Dim propInfoMaxCharacterCount As New API.Core.LongValuePropertyInfo
            With propInfoMaxCharacterCount
                .Name = "MaxCharacterCount"
                .ColumnName = "MAX_CHARACTER_COUNT"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Max Character Count"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(propInfoMaxCharacterCount)

            Dim propInfoAllowMultipleAnswersFlag As New API.Core.BooleanValuePropertyInfo
            With propInfoAllowMultipleAnswersFlag
                .Name = "AllowMultipleAnswersFlag"
                .ColumnName = "ALLOW_MULTIPLE_ANSWERS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Allow Multiple Answers Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propInfoAllowMultipleAnswersFlag)

            Dim propInfoUseCustomerNameForAnswerFlag As New API.Core.BooleanValuePropertyInfo
            With propInfoUseCustomerNameForAnswerFlag
                .Name = "UseCustomerNameForAnswerFlag"
                .ColumnName = "USE_CUSTOMER_NAME_FOR_ANSWER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Use Customer Name For Answer Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propInfoUseCustomerNameForAnswerFlag)

            ' Code properties are typed as AppCode and carry lookup parameters, here the code type
            ' and the ABS subsystem. This one is optional, while AnswerTypeCode below is required.
            Dim propInfoDisclosureRelationshipCode As New API.Core.CodePropertyInfo
            With propInfoDisclosureRelationshipCode
                .Name = "DisclosureRelationshipCode"
                .ColumnName = "DISCLOSURE_RELATIONSHIP_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Disclosure Relationship Code"
                .Description = "This code property identifies a business, financial or other type of discloseable relationship between an author and a business or institution.  "
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New API.Core.CodeParameter("Type", "DISCLOSURE_RELATIONSHIP", False))
                .Parameters.Add(New API.Core.CodeParameter("Subsystem", "ABS", False))
            End With
            oSchema.Add(propInfoDisclosureRelationshipCode)

            ' The only required code property on the item; it draws from the ANSWER_TYPE codes of
            ' the ABS subsystem.
            Dim propInfoAnswerTypeCode As New API.Core.CodePropertyInfo
            With propInfoAnswerTypeCode
                .Name = "AnswerTypeCode"
                .ColumnName = "ANSWER_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "AnswerTypeCode"
                .Description = ""
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New API.Core.CodeParameter("Type", "ANSWER_TYPE", False))
                .Parameters.Add(New API.Core.CodeParameter("Subsystem", "ABS", False))
            End With
            oSchema.Add(propInfoAnswerTypeCode)

            ' Optional answer code from the AUTHOR_DISCLOSURE_ANSWER codes. Its column name is
            ' referenced by the default answer property that follows.
            Dim propInfoAuthorDisclosureAnswerCode As New API.Core.CodePropertyInfo
            With propInfoAuthorDisclosureAnswerCode
                .Name = "AuthorDisclosureAnswerCode"
                .ColumnName = "AUTHOR_DISCLOSURE_ANSWER_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Author Disclosure Answer Code"
                .Description = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New API.Core.CodeParameter("Type", "AUTHOR_DISCLOSURE_ANSWER", False))
                .Parameters.Add(New API.Core.CodeParameter("Subsystem", "ABS", False))
            End With
            oSchema.Add(propInfoAuthorDisclosureAnswerCode)

            Dim propInfoDefaultAuthorDisclosureAnswerCode As New API.Core.CodePropertyInfo
            With propInfoDefaultAuthorDisclosureAnswerCode
                .Name = "DefaultAuthorDisclosureAnswerCode"
                .ColumnName = "DEFAULT_AUTHOR_DISCLOSURE_ANSWER_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppSubcode)
                .Caption = "Default Author Disclosure Answer Code"
                .Description = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New API.Core.CodeParameter("SubSystem", "ABS", False))
                .Parameters.Add(New API.Core.CodeParameter("Type", "AUTHOR_DISCLOSURE_ANSWER", False))
                .Parameters.Add(New API.Core.CodeParameter("Code", "AUTHOR_DISCLOSURE_ANSWER_CODE", True))
            End With
            oSchema.Add(propInfoDefaultAuthorDisclosureAnswerCode)

            ' Link to the owning submission type rather than a stored column, so it has no
            ' ColumnName. MinOccurs 0 and MaxOccurs 1 allow at most one parent. The four pairs
            ' match this item's organization, unit, call and submission type codes to the
            ' same-named properties on the target.
            Dim propInfoAbstractCallSubmissionTypeInfo As New API.Core.ListPropertyInfo
            With propInfoAbstractCallSubmissionTypeInfo
                .Name = "AbstractCallSubmissionTypeInfo"
                .Type = GetType(API.AbstractInfo.IAbstractCallSubmissionType)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildObject
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair maps a property here to the same-named property on the parent. Every
                ' pair passes ValuePropogationFlags.None.
                .Relationship.Add(New API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New API.Core.RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.None))
                .Relationship.Add(New API.Core.RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentObject
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            oSchema.Add(propInfoAbstractCallSubmissionTypeInfo)

            ' A new empty property list is appended, and the With block then reaches it as the
            ' last entry through Count - 1. Any constraints already in the list are left
            ' untouched.
            oSchema.UniqueConstraints.Add(New API.Core.PropertyInfoList)
            With oSchema.UniqueConstraints(oSchema.UniqueConstraints.Count - 1)
                ' Properties are found by name in oSchema, so each one must have been added above.
                ' A misspelled or missing name would leave nothing usable in the constraint.
                .Add(oSchema("OrganizationId"))
                .Add(oSchema("OrganizationUnitId"))
                .Add(oSchema("AbstractCallCode"))
                .Add(oSchema("SubmissionTypeCode"))
                ' The five-part unique key is organization, unit, call code, submission type and
                ' question sequence, so question order is unique within each submission type.
                .Add(oSchema("QuestionSequence"))
            End With

            ' The finished schema is added to Schemas only after every property and constraint is
            ' in place.
            Schemas.Add(oSchema)

        End Sub
		
		''' <summary>
		''' Shared, so binding code can list item properties without an instance of the collection
		''' or the item.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl))
            Dim oMethodInfo As System.Reflection.MethodInfo
            ' Looks for a public static PropertyDescriptors method on the item type, including
            ' inherited ones through FlattenHierarchy. Reflection throws if more than one overload
            ' matches.
            oMethodInfo = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type defines no such method, falls back to the standard component
            ' model property list for that type.
            If oMethodInfo Is Nothing Then Return TypeDescriptor.GetProperties(ItemType)
            ' Invokes the static method with no target and no arguments. A matching method that
            ' expects parameters would make Invoke throw.
            Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function
		
	End Class

End Namespace
