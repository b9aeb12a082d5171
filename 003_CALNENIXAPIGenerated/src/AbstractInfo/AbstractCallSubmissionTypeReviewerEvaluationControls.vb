' Defines a data-bindable, serializable collection of reviewer evaluation control items on top of
' BusinessObjectCollection, with typed wrappers around the base list operations. InitializeClass
' records the collection's default name, namespace and list and item interfaces, and resolves the
' concrete types through App.GetAPITypeForInterface. InitializeSchema then builds the table
' mapping: the columns, the auto-numbered key, and a five-column unique constraint.
' InitializeSchema reads _ListInterface, so InitializeClass has to run first. Fill(id) replaces
' the current filter with a single id condition before loading, and the shared PropertyDescriptors
' lets the resolved item type supply its own descriptors through reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel


Namespace AbstractInfo

    ''' <summary>
    ''' ListBindable and Bindable expose the collection to data binding, and Serializable works
    ''' together with the SerializationInfo constructor below.
    ''' </summary>
    <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), Description("A collection of Abstract Call Submission Type Reviewer Evaluation Control objects")>
    Public Class AbstractCallSubmissionTypeReviewerEvaluationControls
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls


        ''' <summary>
        ''' Every constructor passes its arguments straight to the base, so this class adds no
        ''' construction logic of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and unit ids are handed to the base unchanged; nothing here checks
        ''' their length or case.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Takes a name and a parent business object, both of which are forwarded to the base as
        ''' they are.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the standard deserialization constructor signature, which lets the base rebuild
        ''' the collection from serialized data.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' The default name is assigned only when Name is empty, so a name that has already been
        ''' set is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' class variable initialization
            If Me.Name.Length = 0 Then Me.Name = "AbstractCallSubmissionTypeReviewerEvaluationControls"
            ' The remaining assignments always run, so every instance ends up with the same
            ' namespace and the same interface and type pair.
            CALNENIXNamespace = NamespaceEnum.AbstractInfo
            _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls)
            ' The concrete list type comes from App's mapping for the interface rather than from
            ' this class, so the type that is actually created can differ from this one.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' An index outside the list returns Nothing instead of throwing. For example, with 3
        ''' items, indexes -1 and 3 both return Nothing, while 0 to 2 return the cast item.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls.Item
            Get
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Filter.Reset comes first so that conditions from an earlier Fill don't narrow this load.
        ''' The id is sent as text, so 42 becomes the filter value "42", and the inherited
        ''' parameterless Fill then loads whatever matches.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeReviewerEvaluationControlId As Long)
            Me.Filter.Reset()
            Me.Filter.Add("AbstractCallSubmissionTypeReviewerEvaluationControlId", CStr(AbstractCallSubmissionTypeReviewerEvaluationControlId))
            Call Fill()
        End Sub

        ''' <summary>
        ''' DirectCast requires the item to also be an IBusinessObject and throws
        ''' InvalidCastException otherwise. After the base Add the result is Count - 1, so adding to
        ''' a list of 4 items returns 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls.Add
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return (Me.Count - 1)
        End Function

        ''' <summary>
        ''' The base AddNew result is cast to the item interface, so a base object that does not
        ''' implement it raises InvalidCastException.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls.AddNew
            Return DirectCast(MyBase.AddNew, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)
        End Function

        ' This method just calls MyBase.BaseCreateNew because BindingList.AddNew()
        ' doesn't work as expected. that method calls CreateNew and then adds
        ' the new object to the list. We want to be able to CreateNew and add
        ' the object later - to enable undo and child object scenarios.
        Public Overloads Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls.CreateNew
            ' The item is created without being added to the list. Setting IsNewObjectFlag marks
            ' it as new, and it joins the collection only when the caller later passes it to Add.
            Dim item As IBusinessObject = MyBase.BaseCreateNew()
            item.IsNewObjectFlag = True
            Return CType(item, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)
        End Function

        ''' <summary>
        ''' The argument goes through the same IBusinessObject cast as Add before the base removes
        ''' it.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls.Remove
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub


        ''' <summary>
        ''' Builds one schema describing the table behind the items and registers it in Schemas at
        ''' the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' *** property info declarations
            Dim OrganizationId As StringValuePropertyInfo
            Dim OrganizationUnitId As StringValuePropertyInfo
            Dim AbstractCallCode As StringValuePropertyInfo
            Dim AddedOn As DateValuePropertyInfo
            Dim AddedBy As StringValuePropertyInfo
            Dim ChangedOn As DateValuePropertyInfo
            Dim ChangedBy As StringValuePropertyInfo
            Dim Comments As StringValuePropertyInfo
            Dim ConcurrencyId As LongValuePropertyInfo

            ' The schema name comes from _ListInterface.FullName, which is set in InitializeClass,
            ' so the schema is keyed by the list interface.
            Dim oSchema As ISchema = New Schema()
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Abstract Call Submission Type Reviewer Evaluation Control"
            oSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' *** property info specs
            ' *** create the PropertyInfo objects
            Dim AbstractCallSubmissionTypeReviewerEvaluationControlId As New LongValuePropertyInfo()
            With AbstractCallSubmissionTypeReviewerEvaluationControlId
                .Name = "AbstractCallSubmissionTypeReviewerEvaluationControlId"
                .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Abstract Call Submission Type Reviewer Evaluation Control Id"
                .Description = "This value property identifies the system generated unique Abstract Call Submission Type Reviewer Evaluation Control ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(AbstractCallSubmissionTypeReviewerEvaluationControlId)

            ' OrganizationId is read-only on both insert and update, is uppercased, and holds at
            ' most 8 characters; OrganizationUnitId below follows the same rules.
            OrganizationId = New StringValuePropertyInfo()
            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "This value property identifies the organization that owns the call submission type for which the reviewer evaluation control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            oSchema.Add(OrganizationId)

            OrganizationUnitId = New StringValuePropertyInfo()
            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "This value property identifies the organization unit that owns the call submission type for which the reviewer evaluation control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            oSchema.Add(OrganizationUnitId)

            ' AbstractCallCode and SubmissionTypeCode allow up to 24 characters and are read-only
            ' on insert and update, but unlike the organization ids they have no capitalization
            ' rule.
            AbstractCallCode = New StringValuePropertyInfo()
            With AbstractCallCode
                .Name = "AbstractCallCode"
                .ColumnName = "ABS_CALL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Abstract Call Code"
                .Description = "This value property identifies the call for papers or call for participation related to the call submission type for which a reviewer evaluation control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(AbstractCallCode)
            Dim SubmissionTypeCode = New StringValuePropertyInfo()
            With SubmissionTypeCode
                .Name = "SubmissionTypeCode"
                .ColumnName = "SUBMISSION_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Submission Type Code"
                .Description = "This value property identifies the call submission type for which a reviewer evaluation control is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(SubmissionTypeCode)

            ' The sequence orders the criteria and is limited to 0 through 999. It is the only
            ' part of the unique constraint that isn't read-only, so criteria can be reordered
            ' after they are saved.
            Dim ReviewerEvaluationCriterionSequence = New IntegerValuePropertyInfo()
            With ReviewerEvaluationCriterionSequence
                .Name = "ReviewerEvaluationCriterionSequence"
                .ColumnName = "REVIEWER_EVALUATION_CRITERION_SEQ"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Reviewer Evaluation Criterion Sequence"
                .Description = "This value property identifies the order in which the reviewer evaluation question will appear on the reviewer evaluation page."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SORT_ORDER"
            End With
            oSchema.Add(ReviewerEvaluationCriterionSequence)

            ' The description is required and holds up to 255 characters, and it is editable on
            ' both insert and update.
            Dim ReviewerEvaluationCriterionDescription = New StringValuePropertyInfo()
            With ReviewerEvaluationCriterionDescription
                .Name = "ReviewerEvaluationCriterionDescription"
                .ColumnName = "REVIEWER_EVALUATION_CRITERION_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Reviewer Evaluation Criterion Description"
                .Description = "This value property displays a description of the evaluation criteria."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(ReviewerEvaluationCriterionDescription)

            ' Comments is one of only three columns that aren't required, along with ChangedOn and
            ' ChangedBy.
            Comments = New StringValuePropertyInfo()
            With Comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property is used to track additional information about the review board member."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            oSchema.Add(Comments)

            ' AddedOn and AddedBy are required, while their ChangedOn and ChangedBy counterparts
            ' are optional, so a record that has never been modified can leave those two empty.
            AddedOn = New DateValuePropertyInfo()
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(AddedOn)

            ' User ids are uppercased and limited to 20 characters, the same as ChangedBy.
            AddedBy = New StringValuePropertyInfo()
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the user ID of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(AddedBy)

            ChangedOn = New DateValuePropertyInfo()
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(ChangedOn)

            ChangedBy = New StringValuePropertyInfo()
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the user ID of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(ChangedBy)

            ' ConcurrencyId is required and shares the key's range of 0 to 999999999999.
            ConcurrencyId = New LongValuePropertyInfo()
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(ConcurrencyId)

            ' This is declared as a Code property of type AppCode rather than a plain value, and
            ' it carries two named parameters, Type and Subsystem, each passed with False as its
            ' third argument.
            Dim ReviewerEvaluationCriterionCode As New CodePropertyInfo()
            With ReviewerEvaluationCriterionCode
                .Name = "ReviewerEvaluationCriterionCode"
                .ColumnName = "REVIEWER_EVAL_CRITERION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Reviewer Evaluation Criterion Code"
                .Description = "This code property identifies identifies the criterion on which the reviewer’s performance is being evaluated.  "
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .Parameters.Add(New CodeParameter("Type", "REVIEWER_EVAL_CRITERION", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            oSchema.Add(ReviewerEvaluationCriterionCode)

            ' A new empty list is added first, and the With block then targets it by index Count -
            ' 1 so that the properties go into that same list. The Item lookups depend on the
            ' named properties having been added above.
            oSchema.UniqueConstraints.Add(New PropertyInfoList())
            With oSchema.UniqueConstraints(oSchema.UniqueConstraints.Count - 1)
                ' Rows must differ in at least one of organization, unit, call code, submission
                ' type or sequence. For example, sequences 1 and 2 can coexist for the same
                ' submission type, but two rows with sequence 1 conflict. The criterion code is
                ' not part of the constraint.
                .Add(oSchema.Item("OrganizationId"))
                .Add(oSchema.Item("OrganizationUnitId"))
                .Add(oSchema.Item("AbstractCallCode"))
                .Add(oSchema.Item("SubmissionTypeCode"))
                .Add(oSchema.Item("ReviewerEvaluationCriterionSequence"))
            End With

            ' add the schema object to the schemas collection for this type
            Schemas.Add(oSchema)
        End Sub
        ''' <summary>
        ''' Resolves the concrete item type and returns its own descriptors when that type exposes a
        ''' public shared PropertyDescriptors. Otherwise it falls back to
        ''' TypeDescriptor.GetProperties on the type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' If there is an Interface class, then look for propertyDescriptors
            ' method in the SharedImplementations class, and run it if it exists
            ' so that it can change property attributes as needed for the current
            ' client.
            Dim TypeToFind = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl))
            ' FlattenHierarchy also finds a public shared PropertyDescriptors that the item type
            ' inherits from a base class.
            Dim Method = TypeToFind.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If Method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(TypeToFind)
            Else
                ' The found method is shared, so it is invoked with no target and no arguments,
                ' and its result is returned as the descriptor collection.
                Return Method.Invoke(Nothing, Nothing)
            End If

        End Function
    End Class

End Namespace
