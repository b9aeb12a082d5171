' Holds a typed list of abstract submission scoring records on top of BusinessObjectCollection.
' InitializeClass ties the list and item interfaces to concrete classes found at runtime through
' App.GetAPITypeForInterface. InitializeSchema describes how each item maps onto the
' ABS_SUBMISSION_SCORING table: keys, read-only rules, code lookups and two parent relationships.
' The typed members cast to the base collection or forward to it. InitializeSchema reads
' _ListInterface for the schema name, so InitializeClass must have set that field first; the
' shared PropertyDescriptors supplies binding metadata for the item type.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo

''' <summary>
''' The Bindable and ListBindable attributes let the collection act as a data-binding source, and
''' Serializable allows it to be serialized together with the constructor that takes
''' SerializationInfo.
''' </summary>
<Serializable(),
    System.ComponentModel.Description("A collection of Abstract Submission Scoring objects"),
    System.ComponentModel.ListBindable(true),
    System.ComponentModel.Bindable(true)> _
Public Class AbstractSubmissionScorings
    Inherits BusinessObjectCollection
    Implements IAbstractSubmissionScorings

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit through the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Attaches the collection under a given name to an owning business object, so it can sit as a
    ''' child list of that parent.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; Serializable types that restore custom state need this
    ''' signature, and all state rebuilding is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Class Initializer"

    Protected Overloads Overrides Sub InitializeClass()
        ' Sets the default name only when it is empty, so a name already assigned, for example
        ' through the Name/ParentObject constructor, is kept.
        If Me.Name.Length = 0 Then Me.Name = "AbstractSubmissionScorings"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
        _ListInterface = GetType(IAbstractSubmissionScorings)
        ' The concrete list and item types are resolved from their interfaces at runtime rather
        ' than named here, so whichever class App maps to each interface is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IAbstractSubmissionScoring)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Interface Implementations"

    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractSubmissionScoring Implements IAbstractSubmissionScorings.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
            ' to 2 return an item, while -1 or 3 return Nothing. Both bounds are checked because
            ' the operator is And, not AndAlso, which is harmless here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IAbstractSubmissionScoring)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionScoringId As Long) Implements IAbstractSubmissionScorings.Fill
        ' Clearing the filter first drops any criteria left from earlier queries, so the
        ' parameterless Fill below runs with only the id condition.
        Filter.Reset()
        Filter.Add("AbstractSubmissionScoringId", AbstractSubmissionScoringId)
        Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IAbstractSubmissionScoring) As Integer Implements IAbstractSubmissionScorings.Add
        MyBase.Add(Item)
        ' Returns the last index after the add as the new item's position; a list holding four
        ' items returns 4 once the fifth is added.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As IAbstractSubmissionScoring Implements IAbstractSubmissionScorings.AddNew
        ' Shadows the base AddNew only to expose the created item through the scoring interface.
        Return MyBase.AddNew()
    End Function

    Public Overloads Function CreateNew() As IAbstractSubmissionScoring Implements IAbstractSubmissionScorings.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag explicitly,
        ' so the returned object is marked as new before it is handed back.
        Dim Item As IBusinessObject = MyBase.BaseCreateNew
        Item.IsNewObjectFlag = True
        Return CType(Item, IAbstractSubmissionScoring)
    End Function

    Public Overloads Sub Remove(ByVal Item As IAbstractSubmissionScoring) Implements IAbstractSubmissionScorings.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Public Methods"

#End Region

#Region "Schema"

    Protected Overrides Sub InitializeSchema()
        ' Builds a single schema describing each item's properties, columns and relationships,
        ' then registers it on the collection at the end.
        Dim Schema As ISchema = New Schema
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Abstract Submission Scoring"
        Schema.TableName = "ABS_SUBMISSION_SCORING"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Primary key (key position 1). It is auto-numbered and generated upfront, so it has a
        ' value before the row is written, and because it is read-only only on update, it can be
        ' set for an insert and then stays fixed. The range 0 to 999999999999 is shared by every
        ' numeric id in this schema.
        Dim AbstractSubmissionScoringIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
        With AbstractSubmissionScoringIdProp
            .Name = "AbstractSubmissionScoringId"
            .ColumnName = "ABS_SUBMISSION_SCORING_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Abstract Submission Scoring Id"
            .Description = "Abstract Submission Scoring Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractSubmissionScoringIdProp)

        Dim AbstractSubmissionIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
        With AbstractSubmissionIdProp
            .Name = "AbstractSubmissionId"
            .ColumnName = "ABS_SUBMISSION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Abstract Submission Id"
            .Description = "Abstract Submission Id"
            .IsValueType = True
            .IsRequired = True
            ' Read-only on both insert and update, unlike the key, which is read-only only on
            ' update. This id is also the join field of the parent submission relationship defined
            ' further down.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractSubmissionIdProp)

        Dim AbstractSubmissionReviewerIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
        With AbstractSubmissionReviewerIdProp
            .Name = "AbstractSubmissionReviewerId"
            .ColumnName = "ABS_SUBMISSION_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Abstract Submission Reviewer Id"
            .Description = "Abstract Submission Reviewer Id"
            .IsValueType = True
            .IsRequired = True
            ' Same read-only treatment as AbstractSubmissionId: required, and not editable in
            ' either operation.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractSubmissionReviewerIdProp)


        ' Required, but without read-only flags, so unlike the two ids above it can be set on
        ' insert and changed on update. It joins to the scoring control parent relationship below.
        Dim AbstractCallSubmissionTypeScoringControlIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
        With AbstractCallSubmissionTypeScoringControlIdProp
            .Name = "AbstractCallSubmissionTypeScoringControlId"
            .ColumnName = "ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Abstract Call Submission Type Scoring Control Id"
            .Description = "Abstract Call Submission Type Scoring Control Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractCallSubmissionTypeScoringControlIdProp)

        Dim SubmissionScoringCriterionDescriptionProp As StringValuePropertyInfo = New StringValuePropertyInfo()
        With SubmissionScoringCriterionDescriptionProp
            .Name = "SubmissionScoringCriterionDescription"
            .ColumnName = "SUBMISSION_SCORING_CRITERION_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Submission Scoring Criterion Description"
            .Description = "Submission Scoring Criterion Description"
            .IsValueType = True
            .IsRequired = True
            ' Required text capped at 255 characters, matching the LONG_DESCRIPTION type
            ' reference.
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(SubmissionScoringCriterionDescriptionProp)

        Dim CommentsProp As StringValuePropertyInfo = New StringValuePropertyInfo()
        With CommentsProp
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' Optional free text up to 2000 characters.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(CommentsProp)

        ' Audit columns follow: the Added pair is required, while the Changed pair is optional
        ' because a row that has never been updated has no change details.
        Dim AddedOnProp As DateValuePropertyInfo = New DateValuePropertyInfo()
        With AddedOnProp
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnProp)

        Dim AddedByProp As StringValuePropertyInfo = New StringValuePropertyInfo()
        With AddedByProp
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' User ids are stored uppercase and capped at 20 characters; ChangedBy uses the same
            ' rule.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByProp)

        Dim ChangedOnProp As DateValuePropertyInfo = New DateValuePropertyInfo()
        With ChangedOnProp
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnProp)

        Dim ChangedByProp As StringValuePropertyInfo = New StringValuePropertyInfo()
        With ChangedByProp
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByProp)

        ' Required numeric column with its own CONCURRENCY_ID type reference, using the same 0 to
        ' 999999999999 range as the ids.
        Dim ConcurrencyIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
        With ConcurrencyIdProp
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdProp)

        Dim ScoringAnswerTextProp As StringValuePropertyInfo = New StringValuePropertyInfo()
        With ScoringAnswerTextProp
            .Name = "ScoringAnswerText"
            .ColumnName = "SCORING_ANSWER_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Scoring Answer Text"
            .Description = "Scoring Answer Text"
            .IsValueType = True
            ' Optional short answer text, at most 100 characters.
            .MaxLength = 100
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "COMMENTS_SHORT"
        End With
        Schema.Add(ScoringAnswerTextProp)

        Dim ScoringCompleteFlagProp As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
        With ScoringCompleteFlagProp
            .Name = "ScoringCompleteFlag"
            .ColumnName = "SCORING_COMPLETE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Scoring Complete Flag"
            .Description = ""
            .IsValueType = True
            ' Defaults to False, so a newly created scoring starts out as not complete.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "YES_NO"
        End With
        Schema.Add(ScoringCompleteFlagProp)

        ' Answer subcode looked up under subsystem ABS and type SCORING_ANSWER. The third
        ' parameter points at SCORING_CODE, the column of ScoringCode below, so the subcode
        ' depends on the answer code stored in that column.
        Dim ScoringAnswerSubcodeProp As CodePropertyInfo = New CodePropertyInfo()
        With ScoringAnswerSubcodeProp
            .Name = "ScoringAnswerSubcode"
            .ColumnName = "SCORING_ANSWER_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppSubcode)
            .Caption = "Scoring Answer Subcode"
            .Description = "Scoring Answer Subcode"
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
            .Parameters.Add(New CodeParameter("Type", "SCORING_ANSWER"))
            .Parameters.Add(New CodeParameter("Code", "SCORING_CODE", True))
        End With
        Schema.Add(ScoringAnswerSubcodeProp)

        Dim ScoringCriterionCodeProp As CodePropertyInfo = New CodePropertyInfo()
        With ScoringCriterionCodeProp
            .Name = "ScoringCriterionCode"
            .ColumnName = "SCORING_CRITERION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Scoring Criterion Code"
            .Description = "Scoring Criterion Code"
            ' The criterion code is required and read-only on update, so the criterion a row
            ' scores cannot change once it has been inserted.
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
            .Parameters.Add(New CodeParameter("Type", "SCORING_CRITERION"))
        End With
        Schema.Add(ScoringCriterionCodeProp)

        ' Holds the parent code of the answer subcode under the same ABS/SCORING_ANSWER lookup.
        ' Its high fill priority fits the subcode's dependency on this column.
        Dim ScoringCodeProp As CodePropertyInfo = New CodePropertyInfo()
        With ScoringCodeProp
            .Name = "ScoringCode"
            .ColumnName = "SCORING_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Scoring Code"
            .Description = "This property is used to save the Code of the Answer Subcode"
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.High
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
            .Parameters.Add(New CodeParameter("Type", "SCORING_ANSWER"))
        End With
        Schema.Add(ScoringCodeProp)

        ' Optional link to at most one parent abstract submission (MinOccurs 0, MaxOccurs 1),
        ' matched on AbstractSubmissionId on both sides through the IAbstractSubmissions
        ' collection.
        Dim AbstractSubmissionInfoListProp As ListPropertyInfo = New ListPropertyInfo()
        With AbstractSubmissionInfoListProp
            .Name = "AbstractSubmissionInfo"
            .Type = GetType(IAbstractSubmission)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAbstractSubmissions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
            .AccessModifier = AccessModifiers.Internal
        End With
        Schema.Add(AbstractSubmissionInfoListProp)

        ' Same zero-or-one parent pattern for the scoring control, matched on
        ' AbstractCallSubmissionTypeScoringControlId.
        Dim AbstractCallSubmissionTypeScoringControlInfoListProp As ListPropertyInfo = New ListPropertyInfo()
        With AbstractCallSubmissionTypeScoringControlInfoListProp
            .Name = "AbstractCallSubmissionTypeScoringControlInfo"
            .Type = GetType(IAbstractCallSubmissionTypeScoringControl)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypeScoringControls)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeScoringControlId", "AbstractCallSubmissionTypeScoringControlId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
            .AccessModifier = AccessModifiers.Internal
        End With
        Schema.Add(AbstractCallSubmissionTypeScoringControlInfoListProp)

        ' The schema is registered only after all properties and relationships have been added.
        Me.Schemas.Add(Schema)
    End Sub

#End Region


#Region "Binding Support"

    ''' <summary>
    ''' Binding metadata for the item type without an instance. Reflection looks for a public static
    ''' PropertyDescriptors method on the concrete item class; FlattenHierarchy also finds one
    ''' declared on a base class.
    ''' </summary>
    Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim intfType As Type = GetType(IAbstractSubmissionScoring)
        Dim objType As Type = Global.App.GetAPITypeForInterface(intfType)
        Dim propDescMethod As Reflection.MethodInfo
        propDescMethod = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' With no such method available, the properties come from standard TypeDescriptor
        ' reflection over the concrete type.
        If propDescMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
        Else
            ' The method is static and takes no arguments, so it is invoked with Nothing for both
            ' the target and the argument list.
            Return CType(propDescMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
