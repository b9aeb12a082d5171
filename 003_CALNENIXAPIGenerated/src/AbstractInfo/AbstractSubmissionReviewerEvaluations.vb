' Provides the typed collection for reviewer evaluation records and describes how each record maps
' onto the ABS_SUBMISSION_REVIEWER_EVALUATION table. InitializeClass names the collection and
' resolves the list and item interfaces to concrete types through App. InitializeSchema then
' builds one schema from _ListInterface, covering the columns, two code-list properties and three
' associative links to submissions, reviewers and evaluation controls. Fill(Long) narrows the
' shared Filter to one evaluation id before the inherited Fill runs. The Add, AddNew, CreateNew,
' Remove and Item members are typed wrappers that cast between the item interface and
' IBusinessObject around the base collection calls.
Option Explicit On
Option Strict On
Option Infer Off

#Region " Imports "

Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.API.Interfaces

#End Region

Namespace AbstractInfo

    ''' <summary>
    ''' These attributes mark the collection as serializable and as bindable as a list, and the
    ''' constructor taking SerializationInfo supports the serialization side.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Abstract Submission Reviewer Evaluation objects")> _
    Public Class AbstractSubmissionReviewerEvaluations
        Inherits CALNENIX.API.Core.BusinessObjectCollection

        Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations

        ''' <summary>
        ''' Builds an empty collection with no organisation or parent context and leaves all setup
        ''' to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organisation and organisation unit, which the base
        ''' constructor receives unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of ParentObject; InitializeClass keeps a
        ''' non-empty Name given here.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Uses the constructor signature that .NET serialization calls for ISerializable types and
        ''' passes the stored state straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the identity the base class works with: the default name, the namespace, and the
        ''' list and item types.
        ''' </summary>
        Protected Overloads Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so a name passed to the
            ' Name/ParentObject constructor is kept.
            If Name.Length = 0 Then Name = "AbstractSubmissionReviewerEvaluations"

            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo

            ' InitializeSchema uses _ListInterface.FullName as the schema name, so this field must
            ' be set before the schema is built.
            _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations)
            ' The concrete list and item types are looked up at run time from the interfaces, so
            ' the collection creates whatever class App has registered for each interface.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns Nothing instead of raising an error for an index outside the list; with three
        ''' items, indexes 0 to 2 return items while 3 or -1 return Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then

                    ' DirectCast raises an InvalidCastException if a stored item does not
                    ' implement the evaluation item interface.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the evaluation with the given id by replacing the shared filter and then calling
        ''' the parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionReviewerEvaluationId As Long)
            ' The reset clears any earlier criteria, so only the id condition applies; without it,
            ' old conditions would also restrict the load.
            Filter.Reset()
            ' The filter takes string values, so the id is converted with CStr; 42 becomes "42".
            ' The schema marks this property as key position 1.
            Filter.Add("AbstractSubmissionReviewerEvaluationId", CStr(AbstractSubmissionReviewerEvaluationId))
            Fill()
        End Sub

        ''' <summary>
        ''' Appends the item through the base collection and returns Count - 1, read after the add,
        ''' as its position; adding to an empty collection returns 0.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations.Add
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Asks the base collection for a new item and casts it to the evaluation interface; the
        ''' cast fails if the registered item type does not implement it.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag to True before returning
        ''' it, so the object is marked as new.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation)
        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation) Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations.Remove
            ' Removes by reference through the base collection after widening the item to
            ' IBusinessObject.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds the metadata for one evaluation row: each property info ties a property name to a
        ''' column with its type, limits and rules. The finished schema is registered once, at the
        ''' end. The variables pi11 and pi13 are reused, but every reuse starts from a new instance,
        ''' so entries already added keep their own settings.
        ''' </summary>
        Protected Overloads Overrides Sub InitializeSchema()

            Dim pi As LongValuePropertyInfo
            Dim ccli As ListPropertyInfo
            Dim pi3 As LongValuePropertyInfo
            Dim cclipi3 As ListPropertyInfo
            Dim pi6 As LongValuePropertyInfo
            Dim pi7 As LongValuePropertyInfo
            Dim ltpi As ListPropertyInfo
            Dim pi11 As StringValuePropertyInfo
            Dim pi9 As DateValuePropertyInfo
            Dim pi15 As StringValuePropertyInfo
            Dim pi13 As DateValuePropertyInfo
            Dim pi14 As StringValuePropertyInfo
            Dim pi2 As LongValuePropertyInfo
            Dim pi5 As StringValuePropertyInfo
            Dim pi4 As IntegerValuePropertyInfo
            Dim pi12 As IntegerValuePropertyInfo

                Dim schema As ISchema = New Schema
                ' The schema name is the full name of the list interface set in InitializeClass.
                schema.Name = _ListInterface.FullName
                schema.ItemCaption = "Abstract Submission Reviewer Evaluation"
                schema.TableName = "ABS_SUBMISSION_REVIEWER_EVALUATION"
                ' The schema maps to a database table and not to another kind of database object.
                schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

                    ' This is the record key, at key position 1. It is auto-numbered with the
                    ' number generated up front, it is read-only on update, and it accepts 0 to
                    ' 999999999999, twelve digits.
                    pi6 = New LongValuePropertyInfo()
                    With pi6
                            .Name = "AbstractSubmissionReviewerEvaluationId"
                            .ColumnName = "ABS_SUBMISSION_REVIEWER_EVALUATION_ID"
                            .Type = GetType(Long)
                            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                            .Caption = "Abstract Submission Reviewer Evaluation Id"
                            .Description = "Abstract Submission Reviewer Evaluation Id"
                            .IsValueType = True
                            .IsAutoNumbered = True
                            .IsNumberGeneratedUpfront = True
                            .IsRequired = True
                            .IsReadOnly.OnUpdate = True
                            .KeyPosition = 1
                            .MinValue = 0
                            .MaxValue = 999999999999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "NUMERIC_ID"
                    End With
                    schema.Add(pi6)

                    ' The link to the parent submission is read-only on both insert and update,
                    ' while the key above is read-only only on update. The AbstractSubmissionInfo
                    ' relationship joins on this property.
                    pi3 = New LongValuePropertyInfo()
                    With pi3
                            .Name = "AbstractSubmissionId"
                            .ColumnName = "ABS_SUBMISSION_ID"
                            .Type = GetType(Long)
                            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                            .Caption = "Abstract Submission Id"
                            .Description = "Abstract Submission Id"
                            .IsValueType = True
                            .IsRequired = True
                            .IsReadOnly.OnInsert = True
                            .IsReadOnly.OnUpdate = True
                            .MinValue = 0
                            .MaxValue = 999999999999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "NUMERIC_ID"
                    End With
                    schema.Add(pi3)

                    ' The reviewer link has the same rules as the submission link, and the
                    ' AbstractSubmissionReviewerInfo relationship joins on it.
                    pi7 = New LongValuePropertyInfo()
                    With pi7
                            .Name = "AbstractSubmissionReviewerId"
                            .ColumnName = "ABS_SUBMISSION_REVIEWER_ID"
                            .Type = GetType(Long)
                            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                            .Caption = "Abstract Submission Reviewer Id"
                            .Description = "Abstract Submission Reviewer Id"
                            .IsValueType = True
                            .IsRequired = True
                            .IsReadOnly.OnInsert = True
                            .IsReadOnly.OnUpdate = True
                            .MinValue = 0
                            .MaxValue = 999999999999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "NUMERIC_ID"
                    End With
                    schema.Add(pi7)
                    ' The reviewer customer id is stored uppercase, padded to the right with "0"
                    ' and with no prefix. Its maximum length comes from CustomerIDLength and is
                    ' read once, when the schema is built.
                    pi11 = New StringValuePropertyInfo
                    With pi11
                        .Name = "ReviewerMasterCustomerId"
                        .ColumnName = "REVIEWER_MASTER_CUSTOMER_ID"
                        .Type = GetType(String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Reviewer Master Customer Id"
                        .Description = "Reviewer Master Customer Id"
                        .IsValueType = True
                        .IsRequired = True
                            ' CInt copies the runtime parameter into MaxLength here, so a later
                            ' change to the parameter does not affect a schema that has already
                            ' been built.
                            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightPad
                            .PaddingCharacter = "0"c
                            .PaddingPrefix = ""
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "CUSTOMER_ID"
                    End With
                    schema.Add(pi11)


                    ' The sub customer id goes with the master customer id above; it is required,
                    ' defaults to 0 and accepts 0 to 999.
                    pi4 = New IntegerValuePropertyInfo
                    With pi4
                            .Name = "ReviewerSubCustomerId"
                            .ColumnName = "REVIEWER_SUB_CUSTOMER_ID"
                            .Type = GetType(Integer)
                            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                            .Caption = "Reviewer Sub Customer Id"
                            .Description = "Reviewer Sub Customer Id"
                            .IsValueType = True
                            .IsRequired = True
                            .DefaultValue = 0
                            .MinValue = 0
                            .MaxValue = 999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "SUB_SEQUENCE"
                    End With
                    schema.Add(pi4)

                    ' The evaluation control link has no read-only flags, unlike the submission
                    ' and reviewer links, so it can be set on insert and on update. The
                    ' AbstractCallSubmissionTypeReviewerEvaluationControlInfo relationship joins
                    ' on it.
                    pi = New LongValuePropertyInfo()
                    With pi
                            .Name = "AbstractCallSubmissionTypeReviewerEvaluationControlId"
                            .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL_ID"
                            .Type = GetType(Long)
                            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                            .Caption = "Abstract Call Submission Type Reviewer Evaluation Control Id"
                            .Description = "Abstract Call Submission Type Reviewer Evaluation Control Id"
                            .IsValueType = True
                            .IsRequired = True
                            .MinValue = 0
                            .MaxValue = 999999999999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "NUMERIC_ID"
                    End With
                    schema.Add(pi)
                    ' The criterion text is required and limited to 255 characters.
                    pi5 = New StringValuePropertyInfo
                    With pi5
                        .Name = "ReviewerEvaluationCriterionDescription"
                        .ColumnName = "REVIEWER_EVALUATION_CRITERION_DESCR"
                        .Type = GetType(String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Reviewer Evaluation Criterion Description"
                        .Description = "Reviewer Evaluation Criterion Description"
                        .IsValueType = True
                        .IsRequired = True
                            .MaxLength = 255
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "LONG_DESCRIPTION"
                    End With
                    schema.Add(pi5)

                    ' The evaluator customer fields follow the same rules as the reviewer fields:
                    ' uppercase, right-padded with "0", with the same runtime length. Their column
                    ' names are shortened to EVALUATOR_MAST_CUST_ID and EVALUATOR_SUB_CUST_ID.
                    pi15 = New StringValuePropertyInfo
                    With pi15
                        .Name = "EvaluatorMasterCustomerId"
                        .ColumnName = "EVALUATOR_MAST_CUST_ID"
                        .Type = GetType(String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Evaluator Master Customer Id"
                        .Description = "Evaluator Master Customer Id"
                        .IsValueType = True
                        .IsRequired = True
                            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightPad
                            .PaddingCharacter = "0"c
                            .PaddingPrefix = ""
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "CUSTOMER_ID"
                    End With
                    schema.Add(pi15)


                    ' Like the reviewer sub id, the evaluator sub id defaults to 0 and accepts 0
                    ' to 999.
                    pi12 = New IntegerValuePropertyInfo
                    With pi12
                            .Name = "EvaluatorSubCustomerId"
                            .ColumnName = "EVALUATOR_SUB_CUST_ID"
                            .Type = GetType(Integer)
                            .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                            .Caption = "Evaluator Sub Customer Id"
                            .Description = "Evaluator Sub Customer Id"
                            .IsValueType = True
                            .IsRequired = True
                            .DefaultValue = 0
                            .MinValue = 0
                            .MaxValue = 999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "SUB_SEQUENCE"
                    End With
                    schema.Add(pi12)


                    ' The review date is required and defaults to the server date without its time
                    ' part.
                    pi9 = New DateValuePropertyInfo
                    With pi9
                        .Name = "ReviewDate"
                        .ColumnName = "REVIEW_DATE"
                        .Type = GetType(Date)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Review Date"
                        .Description = "Review Date"
                        .IsValueType = True
                        .IsRequired = True
                        ' App.ServerDateTime.Date is read once while the schema is built, so the
                        ' default stays at that day for as long as this schema object is used.
                        .DefaultValue = App.ServerDateTime.Date
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "datetime"
                    End With
                    schema.Add(pi9)

                    ' Comments is not required and is limited to 2000 characters. ChangedOn and
                    ' ChangedBy are the only other column properties here without IsRequired.
                    pi14 = New StringValuePropertyInfo
                    With pi14
                        .Name = "Comments"
                        .ColumnName = "COMMENTS"
                        .Type = GetType(String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Comments"
                        .Description = "Comments"
                        .IsValueType = True
                            .MaxLength = 2000
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "COMMENTS_LONG"
                    End With
                    schema.Add(pi14)

                    ' AddedOn is required but, unlike ReviewDate, has no default here, so whatever
                    ' creates the record must supply it.
                    pi13 = New DateValuePropertyInfo
                    With pi13
                        .Name = "AddedOn"
                        .ColumnName = "ADDDATE"
                        .Type = GetType(Date)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Added On"
                        .Description = "Added On"
                        .IsValueType = True
                        .IsRequired = True
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "datetime"
                    End With
                    schema.Add(pi13)

                    ' Assigning New here gives AddedBy its own instance, so the
                    ' ReviewerMasterCustomerId entry added earlier through pi11 is unaffected.
                    ' User ids are capped at 20 characters and stored uppercase.
                    pi11 = New StringValuePropertyInfo
                    With pi11
                        .Name = "AddedBy"
                        .ColumnName = "ADDOPER"
                        .Type = GetType(String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Added By"
                        .Description = "Added By"
                        .IsValueType = True
                        .IsRequired = True
                            .MaxLength = 20
                            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "USER_ID"
                    End With
                    schema.Add(pi11)

                    ' ChangedOn and ChangedBy use the same column types as the added pair but are
                    ' optional.
                    pi13 = New DateValuePropertyInfo
                    With pi13
                        .Name = "ChangedOn"
                        .ColumnName = "MODDATE"
                        .Type = GetType(Date)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Changed On"
                        .Description = "Changed On"
                        .IsValueType = True
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "datetime"
                    End With
                    schema.Add(pi13)

                    pi11 = New StringValuePropertyInfo
                    With pi11
                        .Name = "ChangedBy"
                        .ColumnName = "MODOPER"
                        .Type = GetType(String)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Changed By"
                        .Description = "Changed By"
                        .IsValueType = True
                            .MaxLength = 20
                            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                                    .TypeRef = "USER_ID"
                    End With
                    schema.Add(pi11)

                    ' ConcurrencyId is required and has the same 0 to 999999999999 range as the id
                    ' columns.
                    pi2 = New LongValuePropertyInfo
                    With pi2
                        .Name = "ConcurrencyId"
                        .ColumnName = "CONCURRENCY_ID"
                        .Type = GetType(Long)
                        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseProperty
                        .Caption = "Concurrency Id"
                        .Description = "Concurrency Id"
                        .IsValueType = True
                        .IsRequired = True
                        .MinValue = 0
                        .MaxValue = 999999999999
                        .AccessModifier = Enumerations.AccessModifiers.AsPublic
                        .TypeRef = "CONCURRENCY_ID"
                    End With
                    schema.Add(pi2)

                    ' Code properties carry an AppCode instead of a plain value. The Type and
                    ' Subsystem parameters choose the code list used, here REVIEWER_EVAL_CRITERION
                    ' in subsystem ABS.
                    Dim pi16 As CodePropertyInfo
                    pi16 = New CodePropertyInfo()
                        With pi16
                            .Name = "ReviewerEvaluationCriterionCode"
                            .ColumnName = "REVIEWER_EVAL_CRITERION_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(AppCode)
                            .Caption = "Reviewer Evaluation Criterion Code"
                            .Description = "Reviewer Evaluation Criterion Code"
                            .IsRequired = True
                            .AccessModifier = Enumerations.AccessModifiers.AsPublic
                            .Parameters.Add(New CodeParameter("Type", "REVIEWER_EVAL_CRITERION", False))
                            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                        End With
                        schema.Add(pi16)

                        ' The score code uses the same pattern as the criterion code but draws
                        ' from the REVIEWER_EVAL_SCORE list in the ABS subsystem.
                        Dim pi10 As CodePropertyInfo
                        pi10 = New CodePropertyInfo()
                        With pi10
                            .Name = "ReviewerEvaluationScoreCode"
                            .ColumnName = "REVIEWER_EVAL_SCORE_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(AppCode)
                            .Caption = "Reviewer Evaluation Score Code"
                            .Description = "Reviewer Evaluation Score Subcode"
                            .IsRequired = True
                            .AccessModifier = Enumerations.AccessModifiers.AsPublic
                            .Parameters.Add(New CodeParameter("Type", "REVIEWER_EVAL_SCORE", False))
                            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                        End With
                        schema.Add(pi10)

                ' This associative relationship links each evaluation to at most one reviewer
                ' (MinOccurs 0, MaxOccurs 1). It matches this row's AbstractSubmissionReviewerId
                ' to the same-named property in the reviewers collection.
                ltpi = New ListPropertyInfo
                With ltpi
                    .Name = "AbstractSubmissionReviewerInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Relationship
                    .Caption = ""
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' Both names in the pair are the same, so the join compares
                    ' AbstractSubmissionReviewerId on both sides; renaming the property above
                    ' would break this link.
                    .Relationship.Add(New RelationshipPair("AbstractSubmissionReviewerId", "AbstractSubmissionReviewerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Associative
                    .AccessModifier = Enumerations.AccessModifiers.AsPublic
                End With
                schema.Add(ltpi)

                ' Links to at most one evaluation control row through
                ' AbstractCallSubmissionTypeReviewerEvaluationControlId, using the same
                ' associative pattern.
                cclipi3 = New ListPropertyInfo
                With cclipi3
                    .Name = "AbstractCallSubmissionTypeReviewerEvaluationControlInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Relationship
                    .Caption = ""
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeReviewerEvaluationControlId", "AbstractCallSubmissionTypeReviewerEvaluationControlId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Associative
                    .AccessModifier = Enumerations.AccessModifiers.AsPublic
                End With
                schema.Add(cclipi3)

                ' Links to at most one parent submission through AbstractSubmissionId.
                ccli = New ListPropertyInfo
                With ccli
                    .Name = "AbstractSubmissionInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Relationship
                    .Caption = ""
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Associative
                    .AccessModifier = Enumerations.AccessModifiers.AsPublic
                End With
                schema.Add(ccli)

            ' The schema is registered only after every property and relationship has been added
            ' to it.
            Schemas.Add(schema)

        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the concrete item type. It prefers a public static
        ''' PropertyDescriptors method on that type, including one inherited through
        ''' FlattenHierarchy, and otherwise falls back to TypeDescriptor. If the type has more than
        ''' one public static method with that name, GetMethod raises an AmbiguousMatchException.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' The item type is resolved again here instead of using _ItemType, because this is a
            ' Shared method and cannot read instance fields.
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation))
            Dim m As Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                ' When the item type has no such method, the descriptors come from standard
                ' component-model reflection over the type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' Invoke gets Nothing as the target because the method is static, and Nothing as
                ' the arguments because it takes none. The result must be a
                ' PropertyDescriptorCollection, or the cast fails.
                Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
