' Holds a typed collection of text block control records for call submission types and describes
' the database table behind them. It builds on BusinessObjectCollection. InitializeClass records
' the collection name, namespace, list and item interfaces, and the concrete types that
' App.GetAPITypeForInterface resolves for them. InitializeSchema then uses the list interface to
' name the schema it builds. The typed members (Item, Add, AddNew, CreateNew, Remove, Fill)
' forward to the base collection and hand back results as the item interface. PropertyDescriptors
' works without an instance, resolving the concrete item type and asking it for its binding
' descriptors.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Enumerations

Namespace AbstractInfo

    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, and the two binding
    ''' attributes let the collection be offered as a bindable list.
    ''' </summary>
    <Serializable(), _
     ListBindable(True), _
     Bindable(True), _
     Description("A collection of Abstract Call Submission Type Text Block Control objects")> _
    Public Class AbstractCallSubmissionTypeTextBlockControls
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls

        ''' <summary>
        ''' Default constructor, forwarding straight to the base collection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the collection scoped to an organization and organization unit, both passed
        ''' unchanged to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String,
                       ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection under a name and a parent business object, both passed unchanged
        ''' to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                        ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor: hands the serialization data and context to the base so a
        ''' serialized collection can be rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Base-class hook that sets the collection's identity and types; InitializeSchema reads
        ''' _ListInterface, so this setup has to be done before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced, so a name already assigned is kept. Name must not be
            ' Nothing here, because .Length on Nothing throws.
            If Me.Name.Length = 0 Then
                Me.Name = "AbstractCallSubmissionTypeTextBlockControls"
            End If

            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
            ' Each interface field is set before the concrete type is resolved from it. Swapping
            ' the pairs would pass Nothing to GetAPITypeForInterface.
            _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Indexer that returns Nothing for an out-of-range index instead of throwing. With three
        ''' items, index 3 or -1 yields Nothing and index 2 yields the last item.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls.Item
            Get

                If nIndex >= 0 And nIndex < MyBase.Items.Count Then
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If

            End Get

        End Property

        ''' <summary>
        ''' Loads the collection for one record id. Reset clears any earlier criteria so they do not
        ''' combine with this one. The id goes in as text, so 42 becomes "42". The filter names the
        ''' key property declared first in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeTextBlockControlId As Long)

            Filter.Reset()
            Filter.Add("AbstractCallSubmissionTypeTextBlockControlId", CStr(AbstractCallSubmissionTypeTextBlockControlId))
            Fill()

        End Sub

        ''' <summary>
        ''' Hides the base Add so callers pass the item interface. The returned index is Count - 1
        ''' after the add, so adding to a collection of two returns 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Forwards to the base AddNew and returns its result as the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Gets a fresh item from BaseCreateNew and sets IsNewObjectFlag on it before returning.
        ''' AddNew in this class does not set that flag itself.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls.CreateNew
            Dim obj = MyBase.BaseCreateNew
            obj.IsNewObjectFlag = True
            Return obj
        End Function

        ''' <summary>
        ''' Typed pass-through to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the one schema for this collection in a fixed order: table details, then each
        ''' property, then the unique constraint, and registration last. pi is declared As Object,
        ''' so each With block sets members through late binding across the different property-info
        ''' classes.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema
            Dim pi As Object

            ' Uses _ListInterface from InitializeClass; if InitializeClass had not run, FullName
            ' would be read from Nothing.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Abstract Call Submission Type Text Block Control"
            Schema.TableName = "ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Key column, at key position 1. It is auto-numbered with the number generated up
            ' front, read-only on update, and limited to 0 through 999999999999 (twelve digits).
            pi = New LongValuePropertyInfo
            With pi
                .Name = "AbstractCallSubmissionTypeTextBlockControlId"
                .ColumnName = "ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Submission Type Text Block Control Id"
                .Description = "This value property displays the system generated unique Abstract Call Submission Type Text Block Control ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)

            ' Marked read-only on both insert and update, stored uppercase, at most 8 characters.
            ' It is one of the four columns matched against the parent submission type and is part
            ' of the unique constraint.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "This value property identifies the organization that owns the call submission type for which the text block control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ORG"
            End With
            Schema.Add(pi)

            ' Same rules as OrganizationId: uppercase, 8 characters, read-only on insert and
            ' update, used in the parent link and the unique constraint.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property identifies the organization unit that owns the call submission type for which the text block control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ORG"
            End With
            Schema.Add(pi)

            ' Read-only on insert and update like the organization columns, but up to 24
            ' characters and with no capitalization rule set.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "AbstractCallCode"
                .ColumnName = "ABS_CALL_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Code"
                .Description = "This value property identifies the call for papers or call for participation related to the call submission type for which the text block control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(pi)

            ' Same limits as AbstractCallCode. These first four string columns together identify
            ' the owning submission type.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "SubmissionTypeCode"
                .ColumnName = "SUBMISSION_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Submission Type Code"
                .Description = "This value property identifies the call submission type for which the text block control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(pi)

            ' Sequence runs 0 through 999 and defaults to 0. It is in the unique constraint with
            ' BlockTypeCode, so two blocks of the same type under one submission type cannot share
            ' a sequence number.
            pi = New IntegerValuePropertyInfo
            With pi
                .Name = "BlockSequence"
                .ColumnName = "BLOCK_SEQ"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Block Sequence"
                .Description = "This value property identifies the order in which the submission text blocks will appear on the page."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "SORT_ORDER"
            End With
            Schema.Add(pi)

            ' Optional heading of at most 50 characters. IsRequired is not set, unlike the key and
            ' owner columns.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "Heading"
                .ColumnName = "HEADING"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Heading"
                .Description = "This value property provides a description of the text block."
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(pi)

            ' Required but defaults to 0. The range is 0 through 9999999999 (ten digits), narrower
            ' than the id columns.
            pi = New LongValuePropertyInfo
            With pi
                .Name = "MaxWordCount"
                .ColumnName = "MAX_WORD_COUNT"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Max Word Count"
                .Description = "This value property identifies the maximum number of words that can be contained in the text block.  "
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "QUANTITY"
            End With
            Schema.Add(pi)

            ' Optional flag defaulting to False. The other flags further down default to True.
            pi = New BooleanValuePropertyInfo
            With pi
                .Name = "TransferToProductDescriptionFlag"
                .ColumnName = "TRANSFER_TO_PRODUCT_DESCRIPTION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Transfer To Product Description Flag"
                .Description = "This value property allows for the setting of the Transfer To Product Description flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            ' Creation date is required, while ChangedOn further down is not.
            pi = New DateValuePropertyInfo
            With pi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' Creator's user id, required, uppercase, at most 20 characters.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "This value property displays the user ID of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            ' Not required, unlike AddedOn, so a record can exist without a change date.
            pi = New DateValuePropertyInfo
            With pi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' Optional counterpart of AddedBy, with the same 20-character uppercase rule.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "This value property displays the user ID of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            ' Required, with the same 0 to 999999999999 range as the key and no default value.
            pi = New LongValuePropertyInfo
            With pi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(pi)

            ' Optional caption, at most 100 characters. The instruction text it accompanies is
            ' required.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "InstructionCaptionText"
                .ColumnName = "INSTRUCTION_CAPTION_TEXT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Instruction Caption Text"
                .Description = "This value property displays the caption for the instruction that will be displayed on the user-interface to give the author or reviewer additional information about a task, such as creating a submission or adding attachments to a submission.   "
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "COMMENTS_SHORT"
            End With
            Schema.Add(pi)

            ' Required and allows up to 2000 characters, the longest limit in this schema.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "InstructionText"
                .ColumnName = "INSTRUCTION_TEXT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Instruction Text"
                .Description = "This value property displays the instruction that will be displayed on the user-interface to give the author or reviewer additional information about a task, such as creating a submission or adding attachments to a submission.   "
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(pi)

            ' This flag and the three after it default to True and carry empty descriptions.
            pi = New BooleanValuePropertyInfo
            With pi
                .Name = "AnswerRequiredFlag"
                .ColumnName = "ANSWER_REQUIRED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Answer Required Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            pi = New BooleanValuePropertyInfo
            With pi
                .Name = "AllowCommentsFlag"
                .ColumnName = "ALLOW_COMMENTS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Allow Comments Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            pi = New BooleanValuePropertyInfo
            With pi
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Active Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            ' Required with a default of 0. Unlike MaxWordCount, no MinValue or MaxValue is set,
            ' so the schema gives no range for it.
            pi = New LongValuePropertyInfo
            With pi
                .Name = "MaxCharacterCount"
                .ColumnName = "MAX_CHARACTER_COUNT"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Max Character Count"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "numeric"
            End With
            Schema.Add(pi)

            pi = New BooleanValuePropertyInfo
            With pi
                .Name = "AllowMultipleAnswerFlag"
                .ColumnName = "ALLOW_MULTIPLE_ANSWER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Allow Multiple Answer Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            ' Code property resolved to an AppCode using the BLOCK_TYPE type in the ABS subsystem.
            ' It is read-only on update and part of the unique constraint, so a block's type is
            ' fixed once the record is saved.
            pi = New CodePropertyInfo
            With pi
                .Name = "BlockTypeCode"
                .ColumnName = "BLOCK_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Block Type Code"
                .Description = "This code property identifies whether the text block is for the submission or for the review.  "
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.PublicRead
                .Parameters.Add(New CodeParameter("Type", "BLOCK_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            Schema.Add(pi)

            ' Looked up the same way from the VISIBILITY type. It is not read-only, so it can
            ' change after insert.
            pi = New CodePropertyInfo
            With pi
                .Name = "VisibilityCode"
                .ColumnName = "VISIBILITY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Visibility Code"
                .Description = "This value property identifies which users can see which text blocks."
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                .Parameters.Add(New CodeParameter("Type", "VISIBILITY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            Schema.Add(pi)

            ' Required code from the ANSWER_TYPE list in the same subsystem.
            pi = New CodePropertyInfo
            With pi
                .Name = "AnswerTypeCode"
                .ColumnName = "ANSWER_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Answer Type Code"
                .Description = ""
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                .Parameters.Add(New CodeParameter("Type", "ANSWER_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            Schema.Add(pi)

            ' Optional code from the TEXT_BLOCK_ANSWER list. The default-answer subcode below
            ' refers to its column.
            pi = New CodePropertyInfo
            With pi
                .Name = "TextBlockAnswerCode"
                .ColumnName = "TEXT_BLOCK_ANSWER_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Text Block Answer Code"
                .Description = ""
                .AccessModifier = AccessModifiers.PublicRead
                .Parameters.Add(New CodeParameter("Type", "TEXT_BLOCK_ANSWER", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            Schema.Add(pi)

            ' Resolves to an AppSubcode rather than an AppCode. Its Code parameter carries the
            ' TEXT_BLOCK_ANSWER_CODE column name and is the only parameter with True as its third
            ' argument, tying the subcode choices to this row's TextBlockAnswerCode.
            pi = New CodePropertyInfo
            With pi
                .Name = "DefaultTextBlockAnswerCode"
                .ColumnName = "DEFAULT_TEXT_BLOCK_ANSWER_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Default Text Block Answer Code"
                .Description = ""
                .AccessModifier = AccessModifiers.PublicRead
                .Parameters.Add(New CodeParameter("SubSystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "TEXT_BLOCK_ANSWER", False))
                .Parameters.Add(New CodeParameter("Code", "TEXT_BLOCK_ANSWER_CODE", True))
            End With
            Schema.Add(pi)

            ' Reference to the owning submission type, with no column of its own. It allows at
            ' most one match (0 to 1) and pairs four same-named properties.
            ' ValuePropogationFlags.None is set on each pair, so the relationship does not push
            ' values between the records.
            pi = New ListPropertyInfo
            With pi
                .Name = "AbstractCallSubmissionTypeInfo"
                .Type = GetType(IAbstractCallSubmissionType)
                .PropertyType = Enumerations.PropertyTypeEnum.Reference
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
                .AccessModifier = AccessModifiers.PublicRead
            End With
            Schema.Add(pi)


            ' Adds an empty list and then fills the entry just added by indexing at Count - 1. The
            ' six names must match the Name values above. Two rows with the same organization,
            ' unit, call, submission type, block type and sequence would break this constraint.
            Schema.UniqueConstraints.Add(New PropertyInfoList)
            With Schema.UniqueConstraints(Schema.UniqueConstraints.Count - 1)
                .Add(Schema.Item("OrganizationId"))
                .Add(Schema.Item("OrganizationUnitId"))
                .Add(Schema.Item("AbstractCallCode"))
                .Add(Schema.Item("SubmissionTypeCode"))
                .Add(Schema.Item("BlockTypeCode"))
                .Add(Schema.Item("BlockSequence"))
            End With

            ' The schema is registered only after every property and constraint is attached.
            Me.Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Shared, so binding code can get item descriptors without an instance. It looks for a
        ''' public static PropertyDescriptors on the concrete item type, inherited ones included
        ''' through FlattenHierarchy, and invokes it with no arguments. If there is none, it falls
        ''' back to TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim type As Type
            type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl))
            Dim pdc As PropertyDescriptorCollection
            Dim mi As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                pdc = TypeDescriptor.GetProperties(type)
            Else
                pdc = mi.Invoke(Nothing, Nothing)
            End If
            Return (pdc)

        End Function

    End Class

End Namespace
