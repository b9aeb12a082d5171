' Holds and describes a collection of disclosure question control business objects, adding typed
' wrappers over the shared BusinessObjectCollection base. InitializeClass gives the collection a
' default name and looks up the concrete list and item types from their interfaces through
' Global.App. InitializeSchema then builds one schema that maps each item property to a column of
' the ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL table, with the key, ranges, defaults,
' code lookups, the link to the owning submission type and a five-field unique constraint. The two
' steps share the _ListInterface field, so InitializeClass has to run before InitializeSchema,
' which reads that field's FullName. Fill(Id) narrows the base filter to one record ID and then
' runs the base load.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace AbstractInfo

    ''' <summary>
    ''' Marked serializable to go with the SerializationInfo constructor below, so the collection
    ''' can be rebuilt from serialized data.
    ''' </summary>
    <Serializable>
    <System.ComponentModel.Description("A collection of Abstract Call Submission Type Disclosure Question Control objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class AbstractCallSubmissionTypeDisclosureQuestionControls
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls


        ''' <summary>
        ''' Leaves all setup to the base collection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit IDs to the base collection, which keeps
        ''' any scoping they imply.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub


        ''' <summary>
        ''' Passes a name and an owning business object to the base. A non-empty name given here
        ''' survives InitializeClass, which replaces the name only when it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, paired with the Serializable attribute. It hands the stored
        ''' data straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the collection name and namespace, then resolves the list and item types. Name must
        ''' already be non-null, because only its length is tested.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Uses the default name only when none was supplied, so a name passed to a constructor
            ' is kept.
            If (Me.Name.Length = 0) Then
                Me.Name = "AbstractCallSubmissionTypeDisclosureQuestionControls"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
            Me._ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls)
            ' Maps the list interface to the concrete class that Global.App registers for it. This
            ' lets the base create instances without this code naming the concrete type.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
            ' Resolves the item type the same way, so items created by the base are instances of
            ' the registered class for the item interface.
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer that hides the base Item. An out-of-range index returns Nothing instead of
        ''' throwing. With three items, indexes 0 to 2 return items, while 3 or -1 return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls.Item
            Get
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads the record or records that match one ID. The ID is passed through the base filter,
        ''' and the load itself is left to the parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeDisclosureQuestionControlId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls.Fill
            ' Clears conditions left by earlier calls, so the load is narrowed only by the ID
            ' added on the next line.
            Me.Filter.Reset()
            Me.Filter.Add("AbstractCallSubmissionTypeDisclosureQuestionControlId", AbstractCallSubmissionTypeDisclosureQuestionControlId)
            ' Runs the base load, which uses the filter just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Typed Add that returns the position it reports for the new item. That position is Count
        ''' - 1 read after the base Add, so with two items already held it returns 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls.AddNew
            ' DirectCast needs the base result to really be the item type, and any other type
            ' raises InvalidCastException. The type the base creates comes from _ItemType, set in
            ' InitializeClass.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
        End Function

        ''' <summary>
        '''     Creates a new Abstract Call Submission Type Disclosure Question Control.  The item is NOT added to the collection.
        ''' </summary>
        ''' <returns>The new Abstract Call Submission Type Disclosure Question Control created.</returns>
        Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls.CreateNew
            ' Creates an item through the base without adding it to the collection. The caller
            ' must add it to keep it in this list.
            Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            ' Sets the new-object flag right away, so the item is marked as a new record before
            ' the caller sees it.
            Item.IsNewObjectFlag = True
            Return CType(Item, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
        End Function

        ''' <summary>
        ''' Typed Remove that only forwards the item to the base removal.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the metadata the base collection uses for this item type. It covers the table
        ''' name, one property info for each field, the relationship to the owning submission type
        ''' and a unique constraint, and the finished schema is added to Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' Reads _ListInterface, which is set in InitializeClass. If InitializeClass has not
            ' run, this line fails.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Abstract Call Submission Type Disclosure Question Control"
            Schema.TableName = "ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL"
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' Treats the schema as a property list, so each .Add below appends a property
            ' definition. The constraint lookups at the end find these definitions by their Name
            ' strings.
            With CType(Schema, CALNENIX.API.Core.IPropertyInfoList)

                '1
                Dim prop As New CALNENIX.API.Core.LongValuePropertyInfo
                ' Record key: the only property given a KeyPosition. It is auto-numbered with the
                ' number generated up front, is read-only on update so it cannot change once
                ' saved, and is limited to 0 through 999999999999.
                With prop
                    .Name = "AbstractCallSubmissionTypeDisclosureQuestionControlId"
                    .ColumnName = "ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Abstract Call Submission Type Disclosure Question Control Id"
                    .Description = "This value property displays the system-generated, unique record ID for the disclosure question."
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MinValue = CLng(0)
                    .MaxValue = CLng(999999999999)
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(prop)

                '2
                Dim prop2 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Organization ID: required, up to 8 characters and upper-cased. It is read-only
                ' on both insert and update, and it is the first field of the relationship and of
                ' the unique constraint.
                With prop2
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Organization Id"
                    .Description = "This value property displays the Organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(prop2)

                '3
                Dim prop3 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Organization unit ID, with the same rules as the organization ID: required, at
                ' most 8 upper-case characters, and read-only on insert and update.
                With prop3
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the Organization Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(prop3)

                '4
                Dim prop4 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Call code: required, up to 24 characters, read-only on insert and update. It is
                ' the third field that ties a question to its submission type.
                With prop4
                    .Name = "AbstractCallCode"
                    .ColumnName = "ABS_CALL_CODE"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Abstract Call Code"
                    .Description = "This value property identifies the call for papers or call for participation related to the call submission type to which the disclosure question belongs."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 24
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "PRODUCT_CODE"
                End With
                .Add(prop4)

                '5
                Dim prop5 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Submission type code: required, up to 24 characters, read-only on insert and
                ' update. With the three fields above, it forms the four-part match to the owning
                ' submission type.
                With prop5
                    .Name = "SubmissionTypeCode"
                    .ColumnName = "SUBMISSION_TYPE_CODE"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Submission Type Code"
                    .Description = "This value property identifies the call submission type for which the disclosure question is being created."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 24
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "PRODUCT_CODE"
                End With
                .Add(prop5)

                '6
                Dim prop6 As New CALNENIX.API.Core.IntegerValuePropertyInfo
                ' Display order of the question, from 0 to 999. Unlike the four identifying codes,
                ' it can be edited. It is also the fifth field of the unique constraint, so two
                ' questions under the same organization, unit, call and submission type cannot
                ' share a sequence number.
                With prop6
                    .Name = "QuestionSequence"
                    .ColumnName = "QUESTION_SEQ"
                    .Type = GetType(System.Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Question Sequence"
                    .Description = "This value property identifies the order in which the disclosure question will appear on the page."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "SORT_ORDER"

                End With
                .Add(prop6)

                '7
                Dim prop7 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Question text: required and up to 8000 characters.
                With prop7
                    .Name = "QuestionText"
                    .ColumnName = "QUESTION_TEXT"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Question Text"
                    .Description = "This value property contains the text of the disclosure question.  "
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "varchar"

                End With
                .Add(prop7)

                '8
                Dim prop8 As New CALNENIX.API.Core.BooleanValuePropertyInfo

                ' Defaults to False, so new questions expect a text answer unless this flag is
                ' set.
                With prop8
                    .Name = "CodedAnswerFlag"
                    .ColumnName = "CODED_ANSWER_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Coded Answer Flag"
                    .Description = "This value property identifies whether the answer to the disclosure question should be provided as a code value in the Disclosure Answer Code field rather than as text in the Disclosure Answer Text field.  "

                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With

                .Add(prop8)

                '9
                Dim prop9 As New CALNENIX.API.Core.BooleanValuePropertyInfo

                ' Defaults to True, so an answer is required unless this flag is cleared.
                With prop9
                    .Name = "AnswerRequiredFlag"
                    .ColumnName = "ANSWER_REQUIRED_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Answer Required Flag"
                    .Description = "This value property identifies whether the author is required to answer the question.  "

                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With

                .Add(prop9)

                '10
                Dim prop10 As New CALNENIX.API.Core.DateValuePropertyInfo
                ' Creation date. Both it and AddedBy are marked required.
                With prop10
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"

                End With
                .Add(prop10)

                '11
                Dim prop11 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Creator's user ID: up to 20 characters and upper-cased.
                With prop11
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added By"
                    .Description = "This value property displays the user ID of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(prop11)

                '12
                Dim prop12 As New CALNENIX.API.Core.DateValuePropertyInfo
                ' Last-change date. Unlike AddedOn, it is not marked required, so it can be empty
                ' on a record that has never changed.
                With prop12
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(prop12)

                '13
                Dim prop13 As New CALNENIX.API.Core.StringValuePropertyInfo
                ' Last modifier's user ID: up to 20 upper-case characters and not required,
                ' matching ChangedOn.
                With prop13
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Changed By"
                    .Description = "This value property displays the user ID of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(prop13)

                '14
                Dim prop14 As New CALNENIX.API.Core.LongValuePropertyInfo
                ' Concurrency ID: required and limited to 0 through 999999999999, the same range
                ' as the record key.
                With prop14
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(prop14)

                '15
                Dim prop15 As New CALNENIX.API.Core.BooleanValuePropertyInfo

                ' Allow-comments flag, which defaults to True.
                With prop15

                    .Name = "AllowCommentsFlag"
                    .ColumnName = "ALLOW_COMMENTS_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Allow Comments Flag"
                    .Description = ""

                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With

                .Add(prop15)

                '16
                Dim prop16 As New CALNENIX.API.Core.BooleanValuePropertyInfo

                ' Active flag, which defaults to True.
                With prop16

                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Active Flag"
                    .Description = ""

                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With

                .Add(prop16)

                '17
                Dim prop17 As New CALNENIX.API.Core.LongValuePropertyInfo

                ' A required whole number that defaults to 0. It is typed Int64 like the key, not
                ' Int32 like QuestionSequence.
                With prop17

                    .Name = "MaxCharacterCount"
                    .ColumnName = "MAX_CHARACTER_COUNT"
                    .Type = GetType(System.Int64)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Max Character Count"
                    .Description = ""

                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With

                .Add(prop17)

                '18
                Dim prop18 As New CALNENIX.API.Core.BooleanValuePropertyInfo

                ' Allow-multiple-answers flag, which defaults to True.
                With prop18

                    .Name = "AllowMultipleAnswersFlag"
                    .ColumnName = "ALLOW_MULTIPLE_ANSWERS_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.Value
                    .Caption = "Allow Multiple Answers Flag"
                    .Description = ""

                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With

                .Add(prop18)

                '19
                Dim prop19 As New CodePropertyInfo
                ' A code property typed AppCode. Its allowed values are chosen by the Subsystem
                ' and Type parameters added below, which here are ABS and DISCLOSURE_QUESTION.
                With prop19

                    .Name = "DisclosureQuestionCode"
                    .ColumnName = "DISCLOSURE_QUESTION_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Disclosure Question Code"
                    .Description = "This code property displays the Disclosure Question Code."
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

                    .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                    .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_QUESTION", False))

                End With

                .Add(prop19)

                '20
                Dim prop20 As New CodePropertyInfo
                ' Answer code, looked up with Type DISCLOSURE_ANSWER in the ABS subsystem. The two
                ' parameters are added in the opposite order from the question code.
                With prop20

                    .Name = "DisclosureAnswerCode"
                    .ColumnName = "DISCLOSURE_ANSWER_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Disclosure Answer Code"
                    .Description = "This code property displays the Disclosure Answer Code."
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

                    .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_ANSWER", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))

                End With

                .Add(prop20)

                '21
                Dim prop21 As New CodePropertyInfo
                ' A subcode property typed AppSubcode. Besides Subsystem and Type, it adds a Code
                ' parameter that names DISCLOSURE_ANSWER_CODE with its flag set to True, where the
                ' literal parameters use False.
                With prop21

                    .Name = "RejectionDisclosureAnswerSubcode"
                    .ColumnName = "REJECTION_DISCLOSURE_ANSWER_SUBCODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppSubcode)
                    .Caption = "Rejection Disclosure Answer Subcode"
                    .Description = "This code displays the Rejection Disclosure Answer Subcode."
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public


                    .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                    .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_ANSWER", False))
                    .Parameters.Add(New CodeParameter("Code", "DISCLOSURE_ANSWER_CODE", True))

                End With


                .Add(prop21)

                '22
                Dim prop22 As New CodePropertyInfo
                ' Answer type code. It is the only code property here that is marked required.
                With prop22

                    .Name = "AnswerTypeCode"
                    .ColumnName = "ANSWER_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Answer Type Code"
                    .Description = ""

                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

                    .Parameters.Add(New CodeParameter("Type", "ANSWER_TYPE", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))

                End With


                .Add(prop22)

                '23
                Dim prop23 As New CodePropertyInfo
                ' Default answer property typed AppSubcode. It uses the same Type and Code
                ' parameters as the rejection subcode.
                With prop23

                    .Name = "DefaultSubmissionDisclosureAnswerCode"
                    .ColumnName = "DEFAULT_SUBMISSION_DISCLOSURE_ANSWER_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppSubcode)
                    .Caption = "Default Submission Disclosure Answer Code"
                    .Description = ""
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public


                    .Parameters.Add(New CodeParameter("SubSystem", "ABS", False))
                    .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_ANSWER", False))
                    .Parameters.Add(New CodeParameter("Code", "DISCLOSURE_ANSWER_CODE", True))

                End With

                .Add(prop23)

                'Lists

                '24
                Dim prop24 As New CALNENIX.API.Core.ListPropertyInfo
                ' Link to the owning submission type. It allows zero or one related object and
                ' matches the four identifying properties by the same names on the target
                ' collection, with no value propagation.
                With prop24

                    .Name = "AbstractCallSubmissionTypeInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
                    .PropertyType = Enumerations.PropertyTypeEnum.List

                    .Caption = ""
                    .Description = ""

                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1

                    ' These four pairs must stay in step with the identifying properties above.
                    ' Renaming any of them here without renaming its definition breaks the match.
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, Enumerations.ValuePropogationFlags.None))

                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                    .AccessModifier = Enumerations.AccessModifiers.Public

                End With

                .Add(prop24)

                'Constraints
                Schema.UniqueConstraints.Add(New PropertyInfoList)
                ' Adds an empty property list to the unique constraints, then reaches it as the
                ' last entry through Count - 1. With no earlier constraints, Count becomes 1 and
                ' index 0 is filled. The ICollection cast supplies Count.
                With Schema.UniqueConstraints(CType(Schema.UniqueConstraints, System.Collections.ICollection).Count - 1)
                    ' Each field is looked up by name in the property list built above, so these
                    ' strings must match the Name values exactly. The five fields together must be
                    ' unique.
                    .Add(CType(Schema, CALNENIX.API.Core.IPropertyInfoList)("OrganizationId"))
                    .Add(CType(Schema, CALNENIX.API.Core.IPropertyInfoList)("OrganizationUnitId"))
                    .Add(CType(Schema, CALNENIX.API.Core.IPropertyInfoList)("AbstractCallCode"))
                    .Add(CType(Schema, CALNENIX.API.Core.IPropertyInfoList)("SubmissionTypeCode"))
                    .Add(CType(Schema, CALNENIX.API.Core.IPropertyInfoList)("QuestionSequence"))
                End With
            End With

            ' Registers the finished schema with the collection. Until this runs, the base has no
            ' metadata for the table.
            Me.Schemas.Add(Schema)

        End Sub


        ''' <summary>
        ''' Gives property descriptors for the item type. It finds the registered concrete class,
        ''' and if that class or a base class has a public static PropertyDescriptors method, it
        ''' calls that method with no arguments. Otherwise it uses the standard TypeDescriptor
        ''' properties of the class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim BOType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl))

            ' FlattenHierarchy lets a static PropertyDescriptors method declared on a base class
            ' be found as well.
            Dim SharedMethod As System.Reflection.MethodInfo = BOType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If (SharedMethod Is Nothing) Then
                ' Used when no such method exists, so callers still get the descriptors reflected
                ' from the concrete type.
                Return TypeDescriptor.GetProperties(BOType)
            Else
                ' The method is static, so it is invoked with no target and no arguments, and its
                ' result must be a PropertyDescriptorCollection for the cast to succeed.
                Return CType(SharedMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
