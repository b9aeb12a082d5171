' Gives award nominee question business objects a typed collection on top of
' BusinessObjectCollection, plus the schema that maps them to the AWD_NOMINEE_QUESTION table.
' InitializeClass names the list and records the list and item interfaces, resolving each to a
' concrete class through App.GetAPITypeForInterface. The typed Item, Add, AddNew, CreateNew and
' Remove members cast between IAwardNomineeQuestion and IBusinessObject and pass the work to the
' base collection. Fill(Long) replaces the current filter with a single AwardNomineeResponseId
' condition before loading. InitializeSchema reads _ListInterface, which InitializeClass sets, and
' registers column, key, range and parent-question relationship metadata.
Option Strict On

Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Enumerations

Namespace AwardInfo

    ''' <summary>
    ''' This implements a collection for <see cref="IAwardNomineeQuestion"/> objects
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Award Nominee Question objects")> _
    Public Class AwardNomineeQuestions
        Inherits BusinessObjectCollection
        Implements IAwardNomineeQuestions

        ''' <summary>
        ''' Parameterless constructor that adds nothing beyond the base class's default
        ''' construction.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit by handing both ids to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Gives the collection a name and a parent business object; InitializeClass keeps a name
        ''' set here instead of replacing it with the default.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor with the standard deserialization signature; the stored info and context go
        ''' straight to the base collection to restore its state.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets up the collection's identity; InitializeSchema relies on it, because the schema
        ''' name is read from _ListInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when no name has been set, so a name passed to the
            ' (Name, ParentObject) constructor survives.
            If Me.Name.Length = 0 Then
                Me.Name = "AwardNomineeQuestions"
            End If
            CALNENIXNamespace = NamespaceEnum.AwardInfo
            _ListInterface = GetType(IAwardNomineeQuestions)
            ' Each interface is assigned before it is resolved, so list and item types always come
            ' from whatever concrete classes App maps to these interfaces.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IAwardNomineeQuestion)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>This property returns the Type.ItemType object for the requested item.
        ''' </summary>
        Public Overloads ReadOnly Property Item(nIndex As Integer) As IAwardNomineeQuestion Implements IAwardNomineeQuestions.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing; with three items,
                ' indexes 0 to 2 return items and -1 or 3 return Nothing, so callers must check
                ' the result.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IAwardNomineeQuestion)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads every question for one nominee response; Reset drops any earlier conditions so
        ''' this id is the only filter, and the Long is sent as text, for example 42 becomes "42".
        ''' </summary>
        Public Overridable Overloads Sub Fill(AwardNomineeResponseId As Long)
            Filter.Reset()
            Filter.Add("AwardNomineeResponseId", CStr(AwardNomineeResponseId))
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add, which is the new item's position only if the base
        ''' appends at the end; two items before the call give a return of 2.
        ''' </summary>
        Public Overloads Function Add(Item As IAwardNomineeQuestion) As Integer
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Lets the base collection create the new item and returns it typed as
        ''' IAwardNomineeQuestion.
        ''' </summary>
        Public Overloads Function AddNew() As IAwardNomineeQuestion
            Return CType(MyBase.AddNew(), IAwardNomineeQuestion)
        End Function

        ''' <summary>
        ''' Unlike AddNew, builds the object through BaseCreateNew and sets IsNewObjectFlag itself
        ''' before returning it.
        ''' </summary>
        Public Overloads Function CreateNew() As IAwardNomineeQuestion
            Dim NewBO As IBusinessObject = MyBase.BaseCreateNew()
            NewBO.IsNewObjectFlag = True
            Return CType(NewBO, IAwardNomineeQuestion)
        End Function

        Public Overloads Sub Remove(Item As IAwardNomineeQuestion)
            ' Casts the typed item to IBusinessObject so the base collection's Remove handles it.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds one schema for the item type; PropertySequenceNumber gives AwardId 1, then
        ''' organization 2, unit 3, response id 4, nominee nomination 5, nomination question 6,
        ''' Response 7, ResponseDate 8, ResponseSubcode 9, SortOrder 10 and ResponseComment 11, and
        ''' the audit, concurrency and computed properties get no number.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim objPropertyInfo As IPropertyInfo
            Dim schema As ISchema
            schema = New Schema()
            ' The schema is keyed by the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Award Nominee Question"
            schema.TableName = "AWD_NOMINEE_QUESTION"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            'Add Interface Properties

            objPropertyInfo = New StringValuePropertyInfo()
            ' Each property follows the same steps: create the typed info object, fill it through
            ' a cast in a With block, then add it to the schema.
            With CType(objPropertyInfo, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Organization Id"
                .Description = "This value property displays the name of the organization."
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 2
                ' Organization and unit ids are both capped at 8 characters and stored in upper
                ' case.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "ORG"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit."
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 3
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "ORG"
            End With
            schema.Add(objPropertyInfo)
            objPropertyInfo = New LongValuePropertyInfo()
            With CType(objPropertyInfo, LongValuePropertyInfo)
                .Name = "AwardNomineeResponseId"
                .ColumnName = "AWARD_NOMINEE_RESPONSE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Award Nominee Response Id"
                .Description = "This value property displays Award Nominee Response Id."
                .IsValueType = True
                ' AwardNomineeResponseId is the only property here with a KeyPosition; it is
                ' auto-numbered with the number generated upfront, and its range runs from 0 to
                ' 999999999999.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .PropertySequenceNumber = 4
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(objPropertyInfo)
            objPropertyInfo = New LongValuePropertyInfo()
            With CType(objPropertyInfo, LongValuePropertyInfo)
                .Name = "AwardId"
                .ColumnName = "AWARD_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Award Id"
                .Description = "This value property displays the Award Id."
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 1
                ' AwardId accepts negative values down to -999999999999, while the other id
                ' columns start at 0.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New LongValuePropertyInfo()
            With CType(objPropertyInfo, LongValuePropertyInfo)
                ' The property name here differs from its column's wording (Nomination vs
                ' Nominee); the QuestionInfo relationship below matches it against the target's
                ' AwardQuestionId.
                .Name = "AwardNominationQuestionId"
                .ColumnName = "AWARD_NOMINATION_QUESTION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Award Nomination Question Id"
                .Description = "This value property displays Award Nomination Question Id."
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 6
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New LongValuePropertyInfo()
            With CType(objPropertyInfo, LongValuePropertyInfo)
                .Name = "AwardNomineeNominationId"
                .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Award Nominee Nomination Id"
                .Description = "This value property displays Award Nominee Nomination Id."
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 5
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                .Name = "Response"
                .ColumnName = "RESPONSE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Response"
                .Description = "This value property displays Response."
                .IsValueType = True
                .PropertySequenceNumber = 7
                ' Response is free text of up to 4000 characters and is not required.
                .MaxLength = 4000
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "LONG_MESSAGE_TEXT"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                ' AddedBy and AddedOn are required, while the ChangedBy and ChangedOn pair further
                ' down are not.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added this record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New DateValuePropertyInfo
            With CType(objPropertyInfo, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added On"
                .Description = "This value property displays the date when the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Changed By"
                .Description = "This value property displays the name of the user that last modified this record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New DateValuePropertyInfo()
            With CType(objPropertyInfo, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Changed On"
                .Description = "This value property displays the date when this record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New LongValuePropertyInfo()
            With CType(objPropertyInfo, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is required but defaults to 0, and its range is symmetric around
                ' zero.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New IntegerValuePropertyInfo()
            With CType(objPropertyInfo, IntegerValuePropertyInfo)
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Sort Order"
                .Description = "This value property displays the Display Order of Program Questions."
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 10
                ' SortOrder defaults to 0 and is limited to 0 through 9999999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "int"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New DateValuePropertyInfo()
            With CType(objPropertyInfo, DateValuePropertyInfo)
                .Name = "ResponseDate"
                .ColumnName = "RESPONSE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Date Response"
                .Description = ""
                .IsValueType = True
                .PropertySequenceNumber = 8
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                ' ResponseSubcode is limited to 24 characters and stored in upper case.
                .Name = "ResponseSubcode"
                .ColumnName = "RESPONSE_SUBCODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Subcode Response"
                .Description = ""
                .IsValueType = True
                .PropertySequenceNumber = 9
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "CODE_CODE"
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                .Name = "ResponseComment"
                ' ResponseComment sets no MaxLength, unlike the other string properties mapped to
                ' columns.
                .ColumnName = "RESPONSE_COMMENT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Comments"
                .Description = ""
                .IsValueType = True
                .PropertySequenceNumber = 11
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "COLUMN_TEST_DATA"
            End With
            schema.Add(objPropertyInfo)
            ' QuestionInfo is a parent property rather than a column: it links each nominee
            ' question to at most one IAwardProgramQuestions entry, since MinOccurs is 0 and
            ' MaxOccurs is 1.
            objPropertyInfo = New ListPropertyInfo()
            With CType(objPropertyInfo, ListPropertyInfo)
                .Name = "QuestionInfo"
                .Type = GetType(IAwardProgramQuestion)
                .PropertyType = PropertyTypeEnum.ParentProperty
                .Caption = "Question"
                .Description = "This list property displays the questions details for a nominee."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IAwardProgramQuestions)
                    .MinOccurs = 0
                    .MaxOccurs = 1

                    ' The four pairs join on organization, unit, question id and award; only the
                    ' question pair has different names on each side, AwardNominationQuestionId
                    ' here against AwardQuestionId on the target.
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("AwardNominationQuestionId", "AwardQuestionId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.None))

                    .RelationshipType = RelationshipTypeEnum.ParentChildRelationship
                End With
                .AccessModifier = AccessModifiers.Shared
            End With
            schema.Add(objPropertyInfo)
            objPropertyInfo = New StringValuePropertyInfo()
            With CType(objPropertyInfo, StringValuePropertyInfo)
                ' No ColumnName is set for this property or the two Boolean properties after it,
                ' unlike every column-backed property above; the description calls it transient.
                .Name = "QuestionDescription"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Description"
                .Description = "This transient property returns description for question."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
            End With
            schema.Add(objPropertyInfo)
            objPropertyInfo = New BooleanValuePropertyInfo()
            With CType(objPropertyInfo, BooleanValuePropertyInfo)
                .Name = "IsLastRecord"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Is Last Record"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
            End With
            schema.Add(objPropertyInfo)

            objPropertyInfo = New BooleanValuePropertyInfo()
            With CType(objPropertyInfo, BooleanValuePropertyInfo)
                .Name = "IsOnlyOneAnswerExists"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Only One Answer Exists"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
            End With
            schema.Add(objPropertyInfo)
            ' The schema is registered only after all of its properties have been added.
            Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Shared, so callers can get descriptors without an instance. It resolves the concrete
        ''' item type through App and looks for a public static PropertyDescriptors method,
        ''' including inherited ones via FlattenHierarchy. If one exists, it is invoked with no
        ''' instance and no arguments. Otherwise TypeDescriptor.GetProperties on that type supplies
        ''' the descriptors.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type
            Dim m As MethodInfo
            t = App.GetAPITypeForInterface(GetType(IAwardNomineeQuestion))
            m = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                pdc = System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                pdc = CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
            Return pdc
        End Function
    End Class
End Namespace
