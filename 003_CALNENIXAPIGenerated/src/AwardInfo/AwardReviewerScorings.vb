' A typed collection of award reviewer scoring business objects, layered on
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete classes through [Global].App.GetAPITypeForInterface. The typed Item, Add, AddNew,
' CreateNew and Remove members only cast between IAwardReviewerScoring and IBusinessObject and
' hand the work to the base class. InitializeSchema describes each property of an item against the
' AWD_REVIEWER_SCORING table and registers that description in Schemas under the list interface's
' full name, so it depends on InitializeClass having set _ListInterface first. The shared
' PropertyDescriptors resolves the item class the same way and asks that class for its descriptors
' through reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AwardInfo


Namespace AwardInfo

''' <summary>
''' Serializable lets instances be serialized, and ListBindable and Bindable mark the collection for
''' design-time data binding; the Description text is what designers show for the type.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of Award Reviewer Scoring objects"), _
 System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class AwardReviewerScorings
    Inherits BusinessObjectCollection
    Implements IAwardReviewerScorings

#Region "Constructors"

    ''' <summary>
    ''' Builds an empty collection with whatever defaults the base class applies.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids to the base class, which owns how they are
    ''' stored and used for this collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Gives the collection a name and a parent business object; a non-empty name reaching Name
    ''' here is kept by InitializeClass instead of the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; it only forwards the
    ''' serialization info and context so the base class can rebuild its state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the type metadata the rest of the class reads: InitializeSchema uses
    ''' _ListInterface.FullName as the schema name, so these assignments have to run before the
    ''' schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name supplied at construction survives; for example
        ' a collection built with Name "Scores" keeps "Scores", while one built with "" becomes
        ' "AwardReviewerScorings".
        If Name.Length = 0 Then Name = "AwardReviewerScorings"
        CALNENIXNamespace = NamespaceEnum.AwardInfo
        _ListInterface = GetType(IAwardReviewerScorings)
        ' The concrete list and item classes are looked up from their interfaces at run time
        ' rather than named here, so this collection only ever refers to IAwardReviewerScoring and
        ' IAwardReviewerScorings.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IAwardReviewerScoring)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of raising an exception; with three items,
    ''' Item(0) to Item(2) return objects while Item(3) and Item(-1) both return Nothing, so callers
    ''' must test the result for Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAwardReviewerScoring Implements IAwardReviewerScorings.Item
        Get
            ' The bound is checked against Items.Count, and And evaluates both comparisons, which
            ' is harmless here because neither comparison has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IAwardReviewerScoring)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Loads the collection by primary key: the filter is cleared first so criteria left from an
    ''' earlier Fill cannot narrow this one, then the single key criterion is added, then the
    ''' parameterless Fill runs with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AwardReviewerScoringId As Int64)
        Filter.Reset()
        ' The id is passed as text; for example 42 becomes the filter value "42" for the
        ' AwardReviewerScoringId property.
        Filter.Add("AwardReviewerScoringId", CStr(AwardReviewerScoringId))
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the last position in the list; adding to a
    ''' collection that holds two items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IAwardReviewerScoring) As Integer Implements IAwardReviewerScorings.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Delegates creation to the base AddNew and only narrows the result to the item interface; the
    ''' cast fails if the base returns an object that does not implement IAwardReviewerScoring.
    ''' </summary>
    Public Overloads Function AddNew() As IAwardReviewerScoring Implements IAwardReviewerScorings.AddNew
        Return CType(MyBase.AddNew(), IAwardReviewerScoring)
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag before handing it back;
    ''' AddNew in this class does not set that flag itself, so the two methods are not
    ''' interchangeable.
    ''' </summary>
    Public Overloads Function CreateNew() As IAwardReviewerScoring Implements IAwardReviewerScorings.CreateNew
        Dim oItem As IBusinessObject = BaseCreateNew()
        oItem.IsNewObjectFlag = True
        Return CType(oItem, IAwardReviewerScoring)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so the base Remove overload is chosen; the item's removal rules
    ''' belong to the base class.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IAwardReviewerScoring) Implements IAwardReviewerScorings.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Set the specific attributes for the Schema for this object. Most important is the Name as this is
    ''' how the CALNENIX.API.Schemas collection will look-up an object and call InitializeSchema if the instance does not find
    ''' a schema built for the object.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()

        ' One local per property in the schema; each is filled in a With block below and added to
        ' oSchema in the order the blocks appear.
        Dim oAddedBy As StringValuePropertyInfo
        Dim oAddedOn As DateValuePropertyInfo
        Dim oAwardId As LongValuePropertyInfo
        Dim oAwardNomineeId As LongValuePropertyInfo
        Dim oAwardNomineeReviewerId As LongValuePropertyInfo
        Dim oAwardProgramAwardScoringQuestionId As LongValuePropertyInfo
        Dim oAwardReviewerId As LongValuePropertyInfo
        Dim oAwardReviewerScoringId As LongValuePropertyInfo
        Dim oChangedBy As StringValuePropertyInfo
        Dim oChangedOn As DateValuePropertyInfo
        Dim oConcurrencyId As LongValuePropertyInfo
        Dim oNominee As ListPropertyInfo
        Dim oOrganizationId As StringValuePropertyInfo
        Dim oOrganizationUnitId As StringValuePropertyInfo
        Dim oReviewerQuestion As ListPropertyInfo
        Dim oReviewStageCode As CodePropertyInfo
        Dim oScore As IntegerValuePropertyInfo
        Dim oScoringAnswerDate As DateValuePropertyInfo
        Dim oScoringAnswerSubcode As StringValuePropertyInfo
        Dim oScoringAnswerText As StringValuePropertyInfo
        Dim oScoringComments As StringValuePropertyInfo
        Dim oUseScoreInCalculation As BooleanValuePropertyInfo

        ' Create a new instance of the Schema object for this list class
        Dim oSchema As ISchema = New Schema()

        ' Set the Name property to tell the 'Schemas' factory Collection what object to create and 
        ' when to call this method via reflection on the Name. The shared PO functions call into the
        ' Schemas() and BO Schema() properties and they construct the object dynamically by referencing
        ' this return object's Name property, so both have to be in synch.
        '
        oSchema.Name = _ListInterface.FullName

        ' Set the enter-displayable caption and the table name that this Load, Insert and Update object method
        ' will go after.
        '
        oSchema.ItemCaption = "Award Reviewer Scoring"
        ' Every ColumnName set below names a column of this table, and the Name set beside it is
        ' the property name the business object exposes for that column.
        oSchema.TableName = "AWD_REVIEWER_SCORING"

        ' And in the rare occurances that the primary key to this database table is a single alphanumeric field you will
        ' want to set this 'UsePrimarySearchGroup' lookup to True so the base data broker uses a special Filter 
        ' specification when it calls the Load() method.
        '
        oSchema.UsePrimarySearchGroup = CBool("False")


        ' Marks the database object as a table rather than another kind of database object.
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        oAwardReviewerScoringId = New LongValuePropertyInfo()
        With oAwardReviewerScoringId
            .Name = "AwardReviewerScoringId"
            .ColumnName = "AWD_REVIEWER_SCORING_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Reviewer Scoring Id"
            .Description = "Award Reviewer Scoring Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oAwardReviewerScoringId)

        ' Organization id is required, limited to 8 characters and stored upper-case, so input
        ' such as "abc" is held as "ABC".
        oOrganizationId = New StringValuePropertyInfo()
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationId)

        ' Same rules as OrganizationId: required, at most 8 characters, upper-case, with the same
        ' ORG type reference.
        oOrganizationUnitId = New StringValuePropertyInfo()
        With oOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationUnitId)

        ' The award id and the other foreign ids that follow share the same pattern: required,
        ' read-only on update so a saved scoring cannot be moved to another award, nominee,
        ' reviewer or question, and limited to 0 through 999999999999.
        oAwardId = New LongValuePropertyInfo()
        With oAwardId
            .Name = "AwardId"
            .ColumnName = "AWARD_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Id"
            .Description = "Award Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oAwardId)

        ' Links the scoring to one scoring question; the ReviewerQuestion list property later in
        ' this method matches on this same property name.
        oAwardProgramAwardScoringQuestionId = New LongValuePropertyInfo()
        With oAwardProgramAwardScoringQuestionId
            .Name = "AwardProgramAwardScoringQuestionId"
            .ColumnName = "AWD_PROGRAM_AWARD_SCORING_QUESTION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Program Award Scoring Question Id"
            .Description = "Award Program Award Scoring Question Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oAwardProgramAwardScoringQuestionId)

        ' Nominee id; together with OrganizationId, OrganizationUnitId and AwardId it forms the
        ' match used by the Nominee list property below.
        oAwardNomineeId = New LongValuePropertyInfo()
        With oAwardNomineeId
            .Name = "AwardNomineeId"
            .ColumnName = "AWARD_NOMINEE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Nominee Id"
            .Description = "Award Nominee Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oAwardNomineeId)

        ' Nominee reviewer id, required and fixed once saved like the other ids.
        oAwardNomineeReviewerId = New LongValuePropertyInfo()
        With oAwardNomineeReviewerId
            .Name = "AwardNomineeReviewerId"
            .ColumnName = "AWARD_NOMINEE_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Nominee Reviewer Id"
            .Description = "Award Nominee Reviewer Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oAwardNomineeReviewerId)

        ' Reviewer id, required and fixed once saved like the other ids.
        oAwardReviewerId = New LongValuePropertyInfo()
        With oAwardReviewerId
            .Name = "AwardReviewerId"
            .ColumnName = "AWARD_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Reviewer Id"
            .Description = "Award Reviewer Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oAwardReviewerId)

        ' The answer fields that follow (text, subcode, date) are all optional, and each
        ' description ties one field to one kind of question; text answers may run to 2000
        ' characters.
        oScoringAnswerText = New StringValuePropertyInfo()
        With oScoringAnswerText
            .Name = "ScoringAnswerText"
            .ColumnName = "SCORING_ANSWER_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Scoring Answer Text"
            .Description = "Scoring Answer Text for text type question"
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(oScoringAnswerText)

        ' Subcode answers are at most 24 characters and stored upper-case, so "yes" would be held
        ' as "YES".
        oScoringAnswerSubcode = New StringValuePropertyInfo()
        With oScoringAnswerSubcode
            .Name = "ScoringAnswerSubcode"
            .ColumnName = "SCORING_ANSWER_SUBCODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Scoring Answer Subcode"
            .Description = "Scoring Answer for subcode type of question"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CODE_CODE"
        End With
        oSchema.Add(oScoringAnswerSubcode)

        ' Date answer with no default value and no range set here.
        oScoringAnswerDate = New DateValuePropertyInfo()
        With oScoringAnswerDate
            .Name = "ScoringAnswerDate"
            .ColumnName = "SCORING_ANSWER_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Scoring Answer Date"
            .Description = "Scoring Answer date type question"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oScoringAnswerDate)

        ' Free-text comments, optional, up to 2000 characters like the text answer.
        oScoringComments = New StringValuePropertyInfo()
        With oScoringComments
            .Name = "ScoringComments"
            .ColumnName = "SCORING_COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Scoring Comments"
            .Description = "Scoring Comments"
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(oScoringComments)

        ' Score defaults to 0 and has no minimum or maximum set, so any Integer value passes the
        ' schema's own range checks.
        oScore = New IntegerValuePropertyInfo()
        With oScore
            .Name = "Score"
            .ColumnName = "SCORE"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Score"
            .Description = "Score"
            .IsValueType = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "INT"
        End With
        oSchema.Add(oScore)

        ' Audit fields: AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not,
        ' and user ids are capped at 20 characters and stored upper-case.
        oAddedBy = New StringValuePropertyInfo()
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oAddedBy)

        oAddedOn = New DateValuePropertyInfo()
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated when this method runs, so the default is the date on
            ' which the schema was built, with the time part cleared.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oAddedOn)

        oChangedBy = New StringValuePropertyInfo()
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oChangedBy)

        oChangedOn = New DateValuePropertyInfo()
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oChangedOn)

        ' Concurrency id is required and starts at 0 for a new object.
        oConcurrencyId = New LongValuePropertyInfo()
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oConcurrencyId)

        ' A code property: the value is an AppCode, and the two parameters restrict it to codes
        ' with SUBSYSTEM "AWD" and TYPE "REVIEW_STAGE". The review stage is not marked required.
        oReviewStageCode = New CodePropertyInfo()
        With oReviewStageCode
            .Name = "ReviewStageCode"
            .ColumnName = "REVIEW_STAGE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Review Stage"
            .Description = "Review Stage"
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
            .Parameters.Add(New CodeParameter("TYPE", "REVIEW_STAGE", False))
        End With
        oSchema.Add(oReviewStageCode)

        ' The Nominee list property relates each scoring to zero or one IAwardNominee in an
        ' IAwardNominees collection, matched on four same-named properties; the OnAddNew flag on
        ' each pair names when those values are carried across.
        oNominee = New ListPropertyInfo()
        With oNominee
            .Name = "Nominee"
            .Type = GetType(IAwardNominee)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Nominee"
            .Description = "This list property displays the nominee details for an award program."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAwardNominees)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The four relationship pairs together identify the nominee; relying on AwardNomineeId
            ' alone would drop the organization, unit and award from the match.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAddNew))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAddNew))
            .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.OnAddNew))
            .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.OnAddNew))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(oNominee)

        ' The ReviewerQuestion list property links zero or one scoring question through the single
        ' AwardProgramAwardScoringQuestionId pair.
        oReviewerQuestion = New ListPropertyInfo()
        With oReviewerQuestion
            .Name = "ReviewerQuestion"
            .Type = GetType(IAwardProgramAwardScoringQuestion)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "ReviewerQuestion"
            .Description = "ReviewerQuestions linked to the Reviewers scoring"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAwardProgramAwardScoringQuestions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("AwardProgramAwardScoringQuestionId", "AwardProgramAwardScoringQuestionId", True, ValuePropogationFlags.OnAddNew))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(oReviewerQuestion)

        ' Unlike every other value property in this schema, no ColumnName is set here, so this
        ' property has no column named for it in AWD_REVIEWER_SCORING. Its description says it is
        ' true when the answer type is neither a text box nor a date.
        oUseScoreInCalculation = New BooleanValuePropertyInfo()
        With oUseScoreInCalculation
            .Name = "UseScoreInCalculation"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Use Score in Calculation"
            .Description = "Returns true if answer type is not text box or date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(oUseScoreInCalculation)

        ' Add the newly create Shema into the collection
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance: it finds the concrete item class for
    ''' IAwardReviewerScoring and looks for a public static PropertyDescriptors method on it,
    ''' inherited ones included because of FlattenHierarchy.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim methodInfo As System.Reflection.MethodInfo
        Dim t As System.Type

        t = [Global].App.GetAPITypeForInterface(GetType(IAwardReviewerScoring))

        methodInfo = t.GetMethod("PropertyDescriptors", _
                                System.Reflection.BindingFlags.Static Or _
                                System.Reflection.BindingFlags.Public Or _
                                System.Reflection.BindingFlags.FlattenHierarchy)

        ' When the item class has no such method, the descriptors come from
        ' TypeDescriptor.GetProperties on the class; otherwise the static method is invoked with
        ' no instance and no arguments and its result is cast to PropertyDescriptorCollection.
        If methodInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class
End Namespace
