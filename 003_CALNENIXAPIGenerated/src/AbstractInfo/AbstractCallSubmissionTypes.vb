' Describes rows of the table ABS_CALL_SUBMISSION_TYPE as a typed, bindable collection and builds
' the metadata schema that ties each property to a column, a code list, a related list or a
' transient value. InitializeClass records the list and item interfaces and asks App for the
' concrete types mapped to them. InitializeSchema reads _ListInterface to name its Schema, so it
' depends on InitializeClass having run first. The typed members Item, Add, AddNew, CreateNew and
' Remove cast between the item interface and IBusinessObject around calls to the base collection.
' Fill loads rows by a four-part key filter, and the shared PropertyDescriptors uses reflection to
' give binding code the item type's properties.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

    ''' <summary>
    ''' This is a typed collection of rows from ABS_CALL_SUBMISSION_TYPE. Because it is marked
    ''' Serializable and bindable, it carries the serialization constructor below. Its members
    ''' shadow the untyped base members and cast between the item interface and IBusinessObject.
    ''' </summary>
    <Global.System.Serializable()>
    <Bindable(True)>
    <Description("A collection of Abstract Call Submission Type objects")>
    <ListBindable(True)>
    Public Class AbstractCallSubmissionTypes
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes


        ''' <summary>
        ''' This constructor sets nothing itself. Name, namespace and the list and item types are
        ''' assigned in InitializeClass.
        ''' </summary>
        Public Sub New()
        End Sub


        ''' <summary>
        ''' OrgId and OrgUnitId are passed to the base unchanged, and this class adds no check on
        ''' them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' OrgId and OrgUnitId are both strings, so the compiler cannot catch them being
            ' swapped at a call site. They must be given in that order, organization first and
            ' unit second.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A collection built with a Name keeps that name, because InitializeClass fills Name only
        ''' when it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' ParentObject is typed as the IBusinessObject interface, so any business object can
            ' be passed as the parent. Neither argument is checked for Nothing in this class.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the constructor form used by serialization for a class marked Serializable. It
        ''' passes info and context to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The runtime looks for a constructor with exactly this signature on the concrete type
            ' when it rebuilds an object through ISerializable. That is why this constructor is
            ' declared here even though it only forwards its arguments.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' This overrides the base set-up hook and fills in the name, the namespace and the four
        ''' type fields. Each App lookup takes the interface assigned on the line before it, so an
        ''' interface field must be set before its matching type field. Because _ListType and
        ''' _ItemType come from App rather than from fixed class names, a different mapping
        ''' registered with App changes which concrete classes these fields hold without any change
        ''' to this class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced with the default. A name given through the Name and
            ' ParentObject constructor is kept.
            If Name.Length = 0 Then Name = "AbstractCallSubmissionTypes"
            ' CALNENIXNamespace takes the AbstractInfo member of NamespaceEnum, which matches the
            ' VB namespace this class is declared in.
            CALNENIXNamespace = NamespaceEnum.AbstractInfo
            ' _ListInterface has to be set before InitializeSchema reads its FullName for the
            ' schema name.
            _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)
            ' The concrete list and item types are looked up from their interfaces through App
            ' rather than named here. This collection therefore uses whatever types App maps to
            ' those two interfaces.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is the singular IAbstractCallSubmissionType. Item, Add, AddNew,
            ' CreateNew and Remove all cast to or from this interface.
            _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
            ' This lookup uses _ItemInterface from the line above. With the two lines swapped,
            ' GetAPITypeForInterface would receive Nothing instead of the interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region "Methods"

        ''' <summary>
        ''' This property Shadows rather than overrides the base Item. A caller holding this object
        ''' as a BusinessObjectCollection reaches the base Item, not this typed one.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
            Get
                ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes
                ' -1 and 3 both yield Nothing, while 0 to 2 return items.
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    ' DirectCast throws InvalidCastException if the stored object does not
                    ' implement the item interface.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
                Else
                    ' Returning Nothing lets a caller probe past the end, for example by reading
                    ' until Item returns Nothing. A caller that uses the result without checking
                    ' it gets a NullReferenceException at its own call site instead of an index
                    ' error here.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' This overload matches rows on all four key parts, given in KeyPosition order. It is
        ''' Overridable, so a subclass can change how it loads.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal AbstractCallCode As String, ByVal SubmissionTypeCode As String)
            ' The filter is reset first so that criteria from an earlier Fill or filter do not
            ' combine with these four values.
            Filter.Reset()
            ' The names given to Filter.Add are the property Names declared in InitializeSchema,
            ' not their ColumnName values. OrganizationId here stands for the column ORG_ID, so
            ' renaming the property in the schema means changing this string too.
            Filter.Add("OrganizationId", OrganizationId)
            ' OrganizationUnitId is the second key part. No check is made here for Nothing or
            ' empty values, so such a value goes to the filter as it is.
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' AbstractCallCode is the third key part. The first three values together are the same
            ' three properties that the AbstractCallInfo relationship joins on.
            Filter.Add("AbstractCallCode", AbstractCallCode)
            ' SubmissionTypeCode is declared as a code property in the schema, yet it is filtered
            ' with a plain string here, the same way as the three string columns.
            Filter.Add("SubmissionTypeCode", SubmissionTypeCode)
            ' The parameterless Fill reads Filter, so this call has to come after the four Add
            ' calls.
            Fill()
        End Sub

        ''' <summary>
        ''' The Implements clause routes interface calls to this method, while Shadows hides the
        ''' base Add from callers typed as this class.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes.Add
            ' DirectCast of Nothing yields Nothing, so a Nothing argument reaches the base Add as
            ' Nothing instead of failing here.
            MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
            ' The return value is Count - 1, read after the add. Adding to a list of 3 returns 3.
            ' That value is the last index, which is the new item's index only when the base
            ' appends the item at the end.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' The base AddNew creates the object and the result is returned typed as the item
        ''' interface. Which concrete type is created, and where in the list it goes, are decided in
        ''' the base class. This method only narrows the returned reference.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes.AddNew
            ' The result of the base AddNew is cast to the item interface, and DirectCast throws
            ' InvalidCastException if it does not implement that interface.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
        End Function

        ''' <summary>
        ''' CreateNew gets its object from BaseCreateNew and hands it back typed as the item
        ''' interface. The flag is set through the IBusinessObject reference before the cast, so
        ''' setting it does not depend on the item interface exposing IsNewObjectFlag.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes.CreateNew
            ' This uses BaseCreateNew rather than AddNew, then sets IsNewObjectFlag before
            ' returning the object.
            Dim NewObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set explicitly here. AddNew in this class does not set it.
            NewObject.IsNewObjectFlag = True
            ' The cast comes after the flag is set. If it throws InvalidCastException, the object
            ' already has IsNewObjectFlag set to True but never reaches the caller.
            Return DirectCast(NewObject, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
        End Function

        ''' <summary>
        ''' A Nothing argument is passed on to the base Remove as Nothing. What happens to an item
        ''' that is not in the list is decided by the base Remove, not here.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes.Remove
            ' The item is handed to the base Remove as IBusinessObject. Shadows hides the base
            ' Remove from callers typed as this class.
            MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

#End Region

#Region "Schema Definition"

        ''' <summary>
        ''' This builds the table, key, lookup codes, child lists and transient totals in one Schema
        ''' object. The property names declared here are the ones Fill, filters and the relationship
        ''' pairs refer to, so renaming one means changing those places as well.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' A new Schema object is built on each call. Until Schemas.Add at the end of this
            ' method, no code outside this method holds a reference to it, so it is fully
            ' populated before it is registered.
            Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
            ' This reads _ListInterface, which InitializeClass assigns. If the schema were built
            ' before that assignment, FullName would be read from Nothing and throw
            ' NullReferenceException.
            schema.Name = _ListInterface.FullName
            ' ItemCaption is the display text for a single row. Name, set just above, is the full
            ' name of the list interface instead.
            schema.ItemCaption = "Abstract Call Submission Type"
            ' This is the physical table name, and DatabaseObjectType marks it as a table.
            schema.TableName = "ABS_CALL_SUBMISSION_TYPE"
            ' DatabaseObjectTypeEnum.Table goes with TableName above. Together they describe the
            ' storage object whose columns the ColumnName values below refer to.
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' ColumnCode and ColumnList are declared once here and reassigned with New for each
            ' code property and each list property.
            Dim ColumnCode As CALNENIX.API.Core.CodePropertyInfo
            ' After each list block, ColumnList is set back to Nothing. ColumnCode is never reset
            ' between code blocks, yet both variables get a New object at the start of every
            ' block.
            Dim ColumnList As CALNENIX.API.Core.ListPropertyInfo

#Region "Value Properties"

            ' The info class matches the kind of value. StringValuePropertyInfo is used for every
            ' string column, and DateValuePropertyInfo, IntegerValuePropertyInfo,
            ' LongValuePropertyInfo and BooleanValuePropertyInfo cover dates, 32-bit counts,
            ' 64-bit numbers and flags.
            Dim ColumnOrganizationId As New StringValuePropertyInfo
            With ColumnOrganizationId
                ' Name is the property name that Fill and the RelationshipPair entries use.
                .Name = "OrganizationId"
                ' ColumnName is the physical column. Its spelling differs from Name, for example
                ' ORG_ID against OrganizationId, so the two have to be edited as a pair.
                .ColumnName = "ORG_ID"
                ' The Type value repeats what the info class already implies. String goes with
                ' System.String here, and later Date goes with DateTime, Integer with Int32, Long
                ' with Int64 and Boolean with Boolean. Keep the class and the Type in step when a
                ' column's type changes.
                .Type = GetType(System.String)
                ' DataProperty marks a scalar value. The later regions use CodeProperty and
                ' ListProperty, while the transient properties at the end also use DataProperty.
                .PropertyType = PropertyTypeEnum.DataProperty
                ' Caption is display text only. Code refers to the property by Name, never by
                ' Caption.
                .Caption = "Organization Id"
                .Description = "This value property displays the Organization ID."
                ' Every value and code property in this schema sets IsValueType to True. The list
                ' properties set it to False.
                .IsValueType = True
                ' IsRequired is set on eight properties. They are the three string key columns,
                ' AddedOn, AddedBy, ConcurrencyId, and the code properties SubmissionTypeCode and
                ' ContributorDesignationCode. Every other property leaves it unset.
                .IsRequired = True
                ' This column is read-only on both insert and update. SubmissionTypeCode differs,
                ' being read-only only on update.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                ' OrganizationId is the first of four key parts. OrganizationUnitId,
                ' AbstractCallCode and SubmissionTypeCode follow as positions 2 to 4, and Fill
                ' adds its filter values in the same order.
                .KeyPosition = 1
                ' The limit of 8 characters applies to the stored value. How a longer value is
                ' handled is left to the code that applies this schema.
                .MaxLength = 8
                ' The value is upper-cased by the capitalization rule and limited to 8 characters.
                ' OrganizationUnitId follows the same rule.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                ' Every property in this schema is declared Public, including the list and
                ' transient properties.
                .AccessModifier = AccessModifiers.Public
                ' TypeRef is a plain string tag. OrganizationId and OrganizationUnitId share the
                ' tag ORG, and other columns use tags such as PRODUCT_CODE, datetime, COUNT_SMALL,
                ' YES_NO and USER_ID.
                .TypeRef = "ORG"
            End With
            ' Every value property is declared with its own Dim and As New. Unlike the code, list
            ' and transient blocks, no reassignment is needed to keep the objects passed to
            ' schema.Add apart.
            schema.Add(ColumnOrganizationId)

            ' OrganizationUnitId repeats the settings of OrganizationId except for Name,
            ' ColumnName, Caption, Description and KeyPosition.
            Dim ColumnOrganizationUnitId As New StringValuePropertyInfo
            With ColumnOrganizationUnitId
                ' This Name must stay identical to the string passed to Filter.Add in Fill and to
                ' the OrganizationUnitId entries in every RelationshipPair below.
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                ' KeyPosition 2 places this column after OrganizationId and before
                ' AbstractCallCode in the four-part key.
                .KeyPosition = 2
                ' The limit of 8 characters is the same as for OrganizationId, and both columns
                ' carry the same upper-case rule.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(ColumnOrganizationUnitId)

            ' AbstractCallCode is the last of the three string key columns, and it is the column
            ' that links a submission type to its call.
            Dim ColumnAbstractCallCode As New StringValuePropertyInfo
            With ColumnAbstractCallCode
                ' The Name AbstractCallCode appears in Fill and in every relationship below,
                ' including the AbstractCallInfo join.
                .Name = "AbstractCallCode"
                .ColumnName = "ABS_CALL_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Code"
                .Description = "This value property identifies the Call for Participation for which a submission type is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' AbstractCallCode allows up to 24 characters and has no capitalization rule,
                ' unlike the two organization columns before it.
                .MaxLength = 24
                ' Like the other two string key columns, AbstractCallCode is read-only on both
                ' insert and update, yet it is required.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            schema.Add(ColumnAbstractCallCode)

            ' Description allows up to 500 characters. Comments further down allows up to 2000.
            Dim ColumnDescription As New StringValuePropertyInfo
            ' Description is optional, since no IsRequired or DefaultValue is set, and no
            ' capitalization rule is given for it.
            With ColumnDescription
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays a description of the submission type."
                .IsValueType = True
                ' The limit is 500 characters. The longer free-text column further down is
                ' Comments, at 2000.
                .MaxLength = 500
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            schema.Add(ColumnDescription)

            ' None of the six date columns is required or has a default. The schema sets no order
            ' between start and end dates, or between the submittal, review and announcement
            ' dates.
            Dim ColumnSubmissionTypeStartDate As New DateValuePropertyInfo
            ' SubmissionTypeStartDate and SubmissionTypeEndDate form one pair of dates. The web
            ' submittal dates are a second, separate pair.
            With ColumnSubmissionTypeStartDate
                .Name = "SubmissionTypeStartDate"
                .ColumnName = "SUBMISSION_TYPE_START_DATE"
                ' DateTime is the type for all six date columns here and for the AddedOn and
                ' ChangedOn audit dates.
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Submission Type Start Date"
                .Description = "This value property displays the Submission Type Start Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' All date properties share the lower-case TypeRef tag datetime.
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnSubmissionTypeStartDate)

            ' The end date has no rule tying it to the start date, so a row whose end comes before
            ' its start passes the schema rules.
            Dim ColumnSubmissionTypeEndDate As New DateValuePropertyInfo
            With ColumnSubmissionTypeEndDate
                .Name = "SubmissionTypeEndDate"
                .ColumnName = "SUBMISSION_TYPE_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Submission Type End Date"
                .Description = "This value property displays the Submission Type End Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnSubmissionTypeEndDate)

            ' IsWebSubmissionAllowed is declared among the transient properties, but no formula in
            ' this schema derives it from these web submittal dates.
            Dim ColumnWebSubmittalStartDate As New DateValuePropertyInfo
            With ColumnWebSubmittalStartDate
                .Name = "WebSubmittalStartDate"
                .ColumnName = "WEB_SUBMITTAL_START_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Web Submittal Start Date"
                .Description = "This value property displays the Web Submittal Start Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnWebSubmittalStartDate)

            ' WebSubmittalEndDate closes the pair opened by WebSubmittalStartDate, and it is not
            ' checked against it.
            Dim ColumnWebSubmittalEndDate As New DateValuePropertyInfo
            With ColumnWebSubmittalEndDate
                .Name = "WebSubmittalEndDate"
                .ColumnName = "WEB_SUBMITTAL_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Web Submittal End Date"
                .Description = "This value property displays the Web Submittal End Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnWebSubmittalEndDate)

            ' FinalReviewDate stands alone. No link is set to the review process list or to the
            ' review-stage flags.
            Dim ColumnFinalReviewDate As New DateValuePropertyInfo
            With ColumnFinalReviewDate
                .Name = "FinalReviewDate"
                .ColumnName = "FINAL_REVIEW_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Final Review Date"
                .Description = "This value property displays the Final Review Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnFinalReviewDate)

            ' AnnouncementDate is the last of the date value columns. The next properties are the
            ' integer count columns.
            Dim ColumnAnnouncementDate As New DateValuePropertyInfo
            With ColumnAnnouncementDate
                .Name = "AnnouncementDate"
                .ColumnName = "ANNOUNCEMENT_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Announcement Date"
                .Description = "This value property displays the Announcement Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnAnnouncementDate)

            ' DefaultDaysToReview opens the group of integer count columns, which all use
            ' IntegerValuePropertyInfo with Int32.
            Dim ColumnDefaultDaysToReview As New IntegerValuePropertyInfo
            With ColumnDefaultDaysToReview
                .Name = "DefaultDaysToReview"
                .ColumnName = "DEFAULT_DAYS_TO_REVIEW"
                ' Int32 holds the maximum of 99,999 with room to spare, so these counts do not
                ' need the Int64 used by MaxFileSizeMB.
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Days To Review"
                .Description = "This value property displays the number of days a reviewer has to review a submission."
                .IsValueType = True
                ' Every count column in this group shares the same rules: a range of 0 to 99,999
                ' and a default of 0. MinAttachments and MaxAttachments keep the range but default
                ' to 1.
                .DefaultValue = 0
                ' A count of -1 falls below MinValue 0, and 100,000 is one above MaxValue 99,999.
                ' Zero is both the lower bound and the default.
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                ' COUNT_SMALL is the TypeRef tag shared by all integer count columns in this
                ' schema.
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnDefaultDaysToReview)

            ' This count and DefaultMaxReviewerAssignments share the same range, and no rule makes
            ' the required minimum stay at or below any maximum.
            Dim ColumnDefaultMinReqReviewersPerSubmission As New IntegerValuePropertyInfo
            With ColumnDefaultMinReqReviewersPerSubmission
                .Name = "DefaultMinReqReviewersPerSubmission"
                .ColumnName = "DEFAULT_MIN_REQ_REVIEWERS_PER_SUBMISSION"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Min Req Reviewers Per Submission"
                .Description = "This value property displays the minimum nmber or required reviewers needed to complete reviews for each submission."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnDefaultMinReqReviewersPerSubmission)

            ' DefaultMaxReviewerAssignments and DefaultMaxReviewerOpenAssignments are separate
            ' limits. The schema does not force the open limit to stay at or below the total.
            Dim ColumnDefaultMaxReviewerAssignments As New IntegerValuePropertyInfo
            With ColumnDefaultMaxReviewerAssignments
                .Name = "DefaultMaxReviewerAssignments"
                .ColumnName = "DEFAULT_MAX_REVIEWER_ASSIGNMENTS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Max Reviewer Assignments"
                .Description = "This value property displays the maximum number of submissions that can be assigned to a single reviewer."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnDefaultMaxReviewerAssignments)

            ' With both defaults at 0, a new row starts with DefaultMaxReviewerOpenAssignments
            ' equal to DefaultMaxReviewerAssignments.
            Dim ColumnDefaultMaxReviewerOpenAssignments As New IntegerValuePropertyInfo
            With ColumnDefaultMaxReviewerOpenAssignments
                .Name = "DefaultMaxReviewerOpenAssignments"
                .ColumnName = "DEFAULT_MAX_REVIEWER_OPEN_ASSIGNMENTS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Max Reviewer Open Assignments"
                .Description = "This value property identifies the maximum number of submissions that can be pending and under review by a single reviewer for the submission type."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnDefaultMaxReviewerOpenAssignments)

            ' This is the first Boolean value property. All flags use BooleanValuePropertyInfo,
            ' System.Boolean and the TypeRef tag YES_NO.
            Dim ColumnPrimaryAuthorMustBeMemberFlag As New BooleanValuePropertyInfo
            With ColumnPrimaryAuthorMustBeMemberFlag
                .Name = "PrimaryAuthorMustBeMemberFlag"
                .ColumnName = "PRIMARY_AUTHOR_MUST_BE_MEMBER_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Primary Author Must Be Member Flag"
                .Description = "This value property identifies whether the primary author of the submission must be an active, current member of your organization�s primary member group."
                .IsValueType = True
                ' This flag defaults to False. AllowViewingByAllAuthorsFlag,
                ' AllowWebAttachmentFlag, AllowSubmissionRequirementsFlag and the Use and Enable
                ' flags further down all default to True.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                ' YES_NO is the tag shared by every stored Boolean column. The transient flags at
                ' the end set no TypeRef at all.
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnPrimaryAuthorMustBeMemberFlag)

            ' The value is limited to 200 characters, and no other rule is attached to it here.
            Dim ColumnAuthorValidationStoredProcedure As New StringValuePropertyInfo
            ' Only the text of this value is kept. Nothing in this class runs it or checks that it
            ' names anything that exists.
            With ColumnAuthorValidationStoredProcedure
                .Name = "AuthorValidationStoredProcedure"
                .ColumnName = "AUTHOR_VALIDATION_STORED_PROCEDURE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Author Validation Stored Procedure"
                .Description = "This value property displays the Author Validation Stored Procedure."
                .IsValueType = True
                ' The limit is 200 characters, and the TypeRef tag is FILE_PATH rather than a code
                ' or name tag.
                .MaxLength = 200
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FILE_PATH"
            End With
            schema.Add(ColumnAuthorValidationStoredProcedure)

            ' MaxSubmissions, MaxFinalistSubmissions and MaxAcceptedSubmissions share the range 0
            ' to 99,999. No ordering is set among them, so a finalist limit of 50 with a
            ' submission limit of 10 passes these rules.
            Dim ColumnMaxSubmissions As New IntegerValuePropertyInfo
            With ColumnMaxSubmissions
                .Name = "MaxSubmissions"
                .ColumnName = "MAX_SUBMISSIONS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Max Submissions"
                .Description = "This value property identifies the maximum number of submissions that can be made for the call submission type. "
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnMaxSubmissions)

            ' MaxFinalistSubmissions has the same range and default as MaxSubmissions. The
            ' transient TotalCallStructureFinalistSubmissions is the count declared alongside it.
            Dim ColumnMaxFinalistSubmissions As New IntegerValuePropertyInfo
            With ColumnMaxFinalistSubmissions
                .Name = "MaxFinalistSubmissions"
                .ColumnName = "MAX_FINALIST_SUBMISSIONS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Max Finalist Submissions"
                .Description = "This value property identifies the maximum number of submissions that can be accepted as finalists under the call submission type.  "
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnMaxFinalistSubmissions)

            ' MaxAcceptedSubmissions has the same range and default. Its transient counterpart is
            ' TotalSubmissionTypeAcceptedSubmissions.
            Dim ColumnMaxAcceptedSubmissions As New IntegerValuePropertyInfo
            With ColumnMaxAcceptedSubmissions
                .Name = "MaxAcceptedSubmissions"
                .ColumnName = "MAX_ACCEPTED_SUBMISSIONS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Max Accepted Submissions"
                .Description = "This value property identifies the maximum number of submissions that will be accepted for the call submission type.  "
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnMaxAcceptedSubmissions)

            ' The two per-author limits follow the same integer pattern. The schema does not
            ' relate them to the totals for the whole submission type.
            Dim ColumnDefaultMaxSubmissionsPerAuthor As New IntegerValuePropertyInfo
            With ColumnDefaultMaxSubmissionsPerAuthor
                .Name = "DefaultMaxSubmissionsPerAuthor"
                .ColumnName = "DEFAULT_MAX_SUBMISSIONS_PER_AUTHOR"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Max Submissions Per Author"
                .Description = "This value property identifies the maximum number of submissions allowed for a primary author.  "
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnDefaultMaxSubmissionsPerAuthor)

            ' The accepted-per-author limit is not tied to DefaultMaxSubmissionsPerAuthor, so a
            ' value of 5 against a submission limit of 2 passes these rules.
            Dim ColumnDefaultMaxAcceptedSubmissionsPerAuthor As New IntegerValuePropertyInfo
            With ColumnDefaultMaxAcceptedSubmissionsPerAuthor
                .Name = "DefaultMaxAcceptedSubmissionsPerAuthor"
                .ColumnName = "DEFAULT_MAX_ACCEPTED_SUBMISSIONS_PER_AUTHOR"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Max Accepted Submissions Per Author"
                .Description = "This value property identifies the maximum number of accepted submissions allowed for a primary author.  "
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnDefaultMaxAcceptedSubmissionsPerAuthor)

            ' AllowViewingByAllAuthorsFlag defaults to True, so a new submission type starts with
            ' viewing by all authors switched on.
            Dim ColumnAllowViewingByAllAuthorsFlag As New BooleanValuePropertyInfo
            With ColumnAllowViewingByAllAuthorsFlag
                .Name = "AllowViewingByAllAuthorsFlag"
                .ColumnName = "ALLOW_VIEWING_BY_ALL_AUTHORS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Viewing By All Authors Flag"
                .Description = "This value property identifies whether or not all authors can view the submission on the Web."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnAllowViewingByAllAuthorsFlag)

            ' MinAttachments keeps the usual 0 to 99,999 range, but its default differs from the
            ' other counts.
            Dim ColumnMinAttachments As New IntegerValuePropertyInfo
            With ColumnMinAttachments
                .Name = "MinAttachments"
                .ColumnName = "MIN_ATTACHMENTS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Min Attachments"
                .Description = "This value property identifies the minimum number of attachments that must be uploaded with a submission.    "
                .IsValueType = True
                ' MinAttachments and MaxAttachments both default to 1, so a new row starts with a
                ' minimum and a maximum of one attachment. The schema does not tie the two
                ' together, so it does not hold MinAttachments at or below MaxAttachments.
                .DefaultValue = 1
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnMinAttachments)

            ' MaxAttachments shares the default of 1, so a new row starts with a minimum and a
            ' maximum of one attachment.
            Dim ColumnMaxAttachments As New IntegerValuePropertyInfo
            With ColumnMaxAttachments
                .Name = "MaxAttachments"
                .ColumnName = "MAX_ATTACHMENTS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Max Attachments"
                .Description = "This value property identifies the maximum number of attachments that can be uploaded for a single submission.        "
                .IsValueType = True
                .DefaultValue = 1
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(ColumnMaxAttachments)

            ' AllowWebAttachmentFlag defaults to True. The schema does not link it to the
            ' attachment counts or to MaxFileSizeMB.
            Dim ColumnAllowWebAttachmentFlag As New BooleanValuePropertyInfo
            With ColumnAllowWebAttachmentFlag
                .Name = "AllowWebAttachmentFlag"
                .ColumnName = "ALLOW_WEB_ATTACHMENT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Web Attachment Flag"
                .Description = "This value property identifies whether attachments are allowed as part of submissions from the web.  "
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnAllowWebAttachmentFlag)

            ' MaxFileSizeMB is the only stored numeric column that uses LongValuePropertyInfo
            ' apart from ConcurrencyId.
            Dim ColumnMaxFileSizeMB As New LongValuePropertyInfo
            With ColumnMaxFileSizeMB
                .Name = "MaxFileSizeMB"
                .ColumnName = "MAX_FILE_SIZE_MB"
                ' Int64 is needed because the upper bound set below does not fit in an Int32.
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Max File Size MB"
                .Description = "This value property identifies the maximum size that a file can be to be able to be uploaded"
                .IsValueType = True
                .DefaultValue = 0
                ' The lower bound is 0 and so is the default, so a new row starts with a size
                ' limit of 0.
                .MinValue = 0
                ' Ten nines is 9,999,999,999, which is above Int32's maximum of 2,147,483,647.
                ' That is why this column is Int64 with LongValuePropertyInfo rather than an
                ' integer property.
                .MaxValue = 9999999999
                ' QUANTITY is the TypeRef tag for this column, unlike the COUNT_SMALL tag on the
                ' integer counts.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            schema.Add(ColumnMaxFileSizeMB)

            ' StaffReviewStageFlag, FinalistStageFlag and RequiresSeparateLeadReviewFlag are
            ' independent Boolean columns. The schema places no rule between them.
            Dim ColumnStaffReviewStageFlag As New BooleanValuePropertyInfo
            With ColumnStaffReviewStageFlag
                .Name = "StaffReviewStageFlag"
                .ColumnName = "STAFF_REVIEW_STAGE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Staff Review Stage Flag"
                .Description = "This value property identifies that the review process for the submission type includes an initial stage where staff do a review of submissions before the submissions are assigned to reviewers."
                .IsValueType = True
                ' All three review-stage flags (staff, finalist and separate lead) default to
                ' False, so a new submission type starts with none of those stages switched on.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnStaffReviewStageFlag)

            ' FinalistStageFlag is declared separately from MaxFinalistSubmissions, and no rule
            ' makes that limit depend on the flag.
            Dim ColumnFinalistStageFlag As New BooleanValuePropertyInfo
            With ColumnFinalistStageFlag
                .Name = "FinalistStageFlag"
                .ColumnName = "FINALIST_STAGE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Finalist Stage Flag"
                .Description = "This value property identifies that the review process for the submission type includes a finalist stage."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnFinalistStageFlag)

            ' RequiresSeparateLeadReviewFlag is the last review-stage flag and, like the other
            ' two, defaults to False.
            Dim ColumnRequiresSeparateLeadReviewFlag As New BooleanValuePropertyInfo
            With ColumnRequiresSeparateLeadReviewFlag
                .Name = "RequiresSeparateLeadReviewFlag"
                ' The column name abbreviates the property name, with REQ_ standing where the
                ' property says Requires. Renaming either side must keep this mapping intact.
                .ColumnName = "REQ_SEPARATE_LEAD_REVIEW_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Requires Separate Lead Review Flag"
                .Description = "This value property identifies that the review process for the submission type includes a separate review to be completed by a reviewer who has been flagged as the lead reviewer.  "
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnRequiresSeparateLeadReviewFlag)

            ' Comments is the longest free-text column, holding up to 2000 characters. It is
            ' optional and has no capitalization rule.
            Dim ColumnComments As New StringValuePropertyInfo
            With ColumnComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "This value property allows you to add additional information about the submission type."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                ' COMMENTS_LONG is the TypeRef tag. Description uses PRODUCT_MEDIUM_DESCRIPTION
                ' instead.
                .TypeRef = "COMMENTS_LONG"
            End With
            schema.Add(ColumnComments)

            ' AddedOn, AddedBy, ChangedOn and ChangedBy are the four audit columns. They set no
            ' KeyPosition and no IsReadOnly flags.
            Dim ColumnAddedOn As New DateValuePropertyInfo
            With ColumnAddedOn
                .Name = "AddedOn"
                ' The audit columns use short names: AddedOn maps to ADDDATE and AddedBy to
                ' ADDOPER. AddedOn and AddedBy are required, while ChangedOn and ChangedBy are
                ' not.
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnAddedOn)

            ' AddedBy pairs with AddedOn. Both are required, so a new row needs a user ID and a
            ' date before it meets the required rules.
            Dim ColumnAddedBy As New StringValuePropertyInfo
            With ColumnAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "This value property displays the ID of the user who created the record."
                .IsValueType = True
                .IsRequired = True
                ' User IDs are limited to 20 characters, so a 21-character ID exceeds MaxLength.
                ' ChangedBy uses the same limit.
                .MaxLength = 20
                ' The upper-case rule matches the one used on the organization key columns.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(ColumnAddedBy)

            ' ChangedOn is not required, so a row that has never been modified can lack both
            ' ChangedOn and ChangedBy.
            Dim ColumnChangedOn As New DateValuePropertyInfo
            With ColumnChangedOn
                .Name = "ChangedOn"
                ' MODDATE is the short column name for ChangedOn, and MODOPER for ChangedBy, in
                ' the same style as ADDDATE and ADDOPER.
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(ColumnChangedOn)

            Dim ColumnChangedBy As New StringValuePropertyInfo
            With ColumnChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "This value property displays the ID of the user who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(ColumnChangedBy)

            ' ConcurrencyId is the other stored Int64 column. No IsReadOnly flag is set on it, so
            ' the schema alone does not stop it from being assigned.
            Dim ColumnConcurrencyId As New LongValuePropertyInfo
            With ColumnConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                ' Int64 is required because the upper bound has twelve digits.
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                ' The upper bound of 999,999,999,999 has twelve digits and also needs Int64. No
                ' DefaultValue is set, even though the column is marked required.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(ColumnConcurrencyId)

            ' AllowSubmissionRequirementsFlag defaults to True, so a new row starts with
            ' submission requirements allowed.
            Dim ColumnAllowSubmissionRequirementsFlag As New BooleanValuePropertyInfo
            With ColumnAllowSubmissionRequirementsFlag
                .Name = "AllowSubmissionRequirementsFlag"
                .ColumnName = "ALLOW_SUBMISSION_REQUIREMENTS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Submission Requirements Flag"
                .Description = "This value property identifies whether the organization wants to allow authors to identify equipment or other requirements that are needed for the author to present their papers, and controls whether the web page that captures submission requirements is presented to authors.  "
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnAllowSubmissionRequirementsFlag)

            ' SetupCompletedFlag defaults to False, so every new submission type starts with setup
            ' marked as incomplete.
            Dim ColumnSetupCompletedFlag As New BooleanValuePropertyInfo
            With ColumnSetupCompletedFlag
                .Name = "SetupCompletedFlag"
                .ColumnName = "SETUP_COMPLETED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Setup Completed Flag"
                .Description = "This value property identifies whether the setup for the submission type is complete."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnSetupCompletedFlag)

            ' AllowSubmitterUpdateAfterAcceptFlag has an empty description and defaults to False.
            Dim ColumnAllowSubmitterUpdateAfterAcceptFlag As New BooleanValuePropertyInfo
            With ColumnAllowSubmitterUpdateAfterAcceptFlag
                .Name = "AllowSubmitterUpdateAfterAcceptFlag"
                .ColumnName = "ALLOW_SUBMITTER_UPDATE_AFTER_ACCEPT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Submitter Update After Accept Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnAllowSubmitterUpdateAfterAcceptFlag)

            ' The name AllowRvwrsToSelectSubmissionsFlag is used as it stands in Name, ColumnName
            ' and Caption. This flag defaults to False.
            Dim ColumnAllowRvwrsToSelectSubmissionsFlag As New BooleanValuePropertyInfo
            With ColumnAllowRvwrsToSelectSubmissionsFlag
                .Name = "AllowRvwrsToSelectSubmissionsFlag"
                .ColumnName = "ALLOW_RVWRS_TO_SELECT_SUBMISSIONS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Rvwrs To Select Submissions Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnAllowRvwrsToSelectSubmissionsFlag)

            ' From here to the end of the value properties, the Use and Enable flags all default
            ' to True and carry empty descriptions.
            Dim ColumnUseCategoryFlag As New BooleanValuePropertyInfo
            With ColumnUseCategoryFlag
                .Name = "UseCategoryFlag"
                .ColumnName = "USE_CATEGORY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Category Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseCategoryFlag)

            ' UseAudienceLevelOfExpertiseFlag follows the Use flag pattern with the TypeRef tag
            ' YES_NO.
            Dim ColumnUseAudienceLevelOfExpertiseFlag As New BooleanValuePropertyInfo
            With ColumnUseAudienceLevelOfExpertiseFlag
                .Name = "UseAudienceLevelOfExpertiseFlag"
                .ColumnName = "USE_AUDIENCE_LEVEL_OF_EXPERTISE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Audience Level Of Expertise Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseAudienceLevelOfExpertiseFlag)

            ' UseLengthInMinutesFlag is stored as a flag only. No minutes value is declared in
            ' this schema.
            Dim ColumnUseLengthInMinutesFlag As New BooleanValuePropertyInfo
            With ColumnUseLengthInMinutesFlag
                .Name = "UseLengthInMinutesFlag"
                .ColumnName = "USE_LENGTH_IN_MINUTES_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Length In Minutes Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseLengthInMinutesFlag)

            ' The three permission flags, for publish, record and photograph, are separate columns
            ' with independent defaults of True.
            Dim ColumnUsePermissionToPublishFlag As New BooleanValuePropertyInfo
            With ColumnUsePermissionToPublishFlag
                .Name = "UsePermissionToPublishFlag"
                .ColumnName = "USE_PERMISSION_TO_PUBLISH_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Permission To Publish Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUsePermissionToPublishFlag)

            Dim ColumnUsePermissionToRecordFlag As New BooleanValuePropertyInfo
            With ColumnUsePermissionToRecordFlag
                .Name = "UsePermissionToRecordFlag"
                .ColumnName = "USE_PERMISSION_TO_RECORD_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Permission To Record Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUsePermissionToRecordFlag)

            Dim ColumnUsePermissionToPhotographFlag As New BooleanValuePropertyInfo
            With ColumnUsePermissionToPhotographFlag
                .Name = "UsePermissionToPhotographFlag"
                .ColumnName = "USE_PERMISSION_TO_PHOTOGRAPH_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Permission To Photograph Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUsePermissionToPhotographFlag)

            ' UseAuthorDisclosureQuestionFlag is not linked in the schema to the
            ' AbstractCallSubmissionTypeAuthorDisclosureControls list declared below.
            Dim ColumnUseAuthorDisclosureQuestionFlag As New BooleanValuePropertyInfo
            With ColumnUseAuthorDisclosureQuestionFlag
                .Name = "UseAuthorDisclosureQuestionFlag"
                ' The column name uses QUESTIONS in the plural while the property name is
                ' singular. The submission disclosure flag below follows the same pattern.
                .ColumnName = "USE_AUTHOR_DISCLOSURE_QUESTIONS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Author Disclosure Question Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseAuthorDisclosureQuestionFlag)

            Dim ColumnUseSubmissionDisclosureQuestionFlag As New BooleanValuePropertyInfo
            With ColumnUseSubmissionDisclosureQuestionFlag
                .Name = "UseSubmissionDisclosureQuestionFlag"
                .ColumnName = "USE_SUBMISSION_DISCLOSURE_QUESTIONS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Submission Disclosure Question Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseSubmissionDisclosureQuestionFlag)

            ' UseTextBlocksFlag is declared independently of the
            ' AbstractCallSubmissionTypeTextBlockControls list.
            Dim ColumnUseTextBlocksFlag As New BooleanValuePropertyInfo
            With ColumnUseTextBlocksFlag
                .Name = "UseTextBlocksFlag"
                .ColumnName = "USE_TEXT_BLOCKS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Text Blocks Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseTextBlocksFlag)

            ' UseTopicsFlag and the topic code properties ValidateTopicControlCode and
            ' ValidationTopicCode are separate, and the flag does not gate them in this schema.
            Dim ColumnUseTopicsFlag As New BooleanValuePropertyInfo
            With ColumnUseTopicsFlag
                .Name = "UseTopicsFlag"
                .ColumnName = "USE_TOPICS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Topics Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseTopicsFlag)

            ' UseKeywordsFlag is likewise independent of ValidateKeywordControlCode,
            ' ValidationKeywordCode and the keywords list.
            Dim ColumnUseKeywordsFlag As New BooleanValuePropertyInfo
            With ColumnUseKeywordsFlag
                .Name = "UseKeywordsFlag"
                .ColumnName = "USE_KEYWORDS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Keywords Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseKeywordsFlag)

            ' UseCategoryFlag and EnableCategoryForAuthorEntryFlag are separate columns, and the
            ' schema does not make the second depend on the first.
            Dim ColumnEnableCategoryForAuthorEntryFlag As New BooleanValuePropertyInfo
            With ColumnEnableCategoryForAuthorEntryFlag
                .Name = "EnableCategoryForAuthorEntryFlag"
                .ColumnName = "ENABLE_CATEGORY_FOR_AUTHOR_ENTRY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Enable Category For Author Entry Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnEnableCategoryForAuthorEntryFlag)

            ' UseSubmitterPresentingFlag is the last stored value property. After it come the code
            ' properties, which are added to the same schema object.
            Dim ColumnUseSubmitterPresentingFlag As New BooleanValuePropertyInfo
            With ColumnUseSubmitterPresentingFlag
                .Name = "UseSubmitterPresentingFlag"
                .ColumnName = "USE_SUBMITTER_PRESENTING_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Submitter Presenting Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(ColumnUseSubmitterPresentingFlag)

#End Region

#Region "Code Properties"


            ' Code properties hold values typed as AppCode and point to a code list through their
            ' Type and Subsystem parameters. Unlike the value properties, none of them sets
            ' MaxLength, DefaultValue or TypeRef.
            ColumnCode = New CodePropertyInfo
            With ColumnCode
                .Name = "ReviewTypeCode"
                .ColumnName = "REVIEW_TYPE_CODE"
                .IsValueType = True
                ' CodeProperty is the kind used for all ten code properties in this region.
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' AppCode is the declared type of every code property here, whatever code list it
                ' draws from.
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Review Type Code"
                .Description = "This code property displays the Review Type Code."
                .AccessModifier = AccessModifiers.Public
                ' Each code property names its lookup list through the Type and Subsystem
                ' parameters. All of them here use subsystem ABS.
                .Parameters.Add(New CodeParameter("Type", "REVIEW_TYPE", False))
                ' The third CodeParameter argument is False in every parameter this schema adds.
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            ' ColumnCode is added here and then replaced with a New object at the start of the
            ' next block.
            schema.Add(ColumnCode)

            ' ColumnCode is reused for every code property, and this New is what gives each one
            ' its own object. Without it, the With block would edit the same object already passed
            ' to schema.Add for the previous code property.
            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' ReviewBlindRuleCode draws from the REVIEW_BLIND_RULE list under subsystem ABS
                ' and is optional.
                .Name = "ReviewBlindRuleCode"
                .ColumnName = "REVIEW_BLIND_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Review Blind Rule Code"
                .Description = "This code property displays the Review Blind Rule Code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "REVIEW_BLIND_RULE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' ReviewerApprovedForCode is optional and uses the REVIEWER_APPROVED_FOR list.
                .Name = "ReviewerApprovedForCode"
                .ColumnName = "REVIEWER_APPROVED_FOR_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Reviewer Approved For Code"
                .Description = "This code property displays the Reviewer Approved For Code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "REVIEWER_APPROVED_FOR", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' ValidateTopicControlCode and ValidationTopicCode are two separate code columns.
                ' Nothing in the schema forces a value in one when the other is set.
                .Name = "ValidateTopicControlCode"
                .ColumnName = "VALIDATE_TOPIC_CONTROL_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Validate Topic Control Code"
                .Description = "This code property identifies if and how topics that authors assign to their submissions are validated."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "VALIDATE_TOPIC_CONTROL", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' This code property draws its values from SUBMISSION_TOPIC. It is paired with
                ' ValidateTopicControlCode, which states whether and how author topics are
                ' checked. ValidationKeywordCode relates to keywords in the same way.
                .Name = "ValidationTopicCode"
                ' VALIDATION_TOPIC_CODE is the column for the topic code, and its list is
                ' SUBMISSION_TOPIC rather than a control list.
                .ColumnName = "VALIDATION_TOPIC_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Validation Topic Code"
                .Description = "This code property is used to select valid topic code values."
                .AccessModifier = AccessModifiers.Public
                ' Here the parameters are added Subsystem first, while most code properties add
                ' Type first. Each parameter is passed together with its name.
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                ' Because the parameters are named, passing Subsystem first still gives the same
                ' Type and Subsystem pair as the blocks that pass Type first.
                .Parameters.Add(New CodeParameter("Type", "SUBMISSION_TOPIC", False))
            End With
            schema.Add(ColumnCode)

            ' ValidateKeywordControlCode is the keyword counterpart of ValidateTopicControlCode,
            ' with its own VALIDATE_KEYWORD_CONTROL list.
            ColumnCode = New CodePropertyInfo
            With ColumnCode
                .Name = "ValidateKeywordControlCode"
                .ColumnName = "VALIDATE_KEYWORD_CONTROL_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Validate Keyword Control Code"
                .Description = "This code property identifies if and how keywords that authors assign to their submissions are validated.  "
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "VALIDATE_KEYWORD_CONTROL", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' ValidationKeywordCode draws from SUBMISSION_KEYWORD. Like ValidationTopicCode,
                ' it passes Subsystem before Type.
                .Name = "ValidationKeywordCode"
                .ColumnName = "VALIDATION_KEYWORD_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Validation Keyword Code"
                .Description = "This code property is used to select valid keyword code values."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "SUBMISSION_KEYWORD", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' SubmissionTypeCode is declared among the code properties, after the three string
                ' key columns. KeyPosition, not the order of declaration, gives it its place in
                ' the key.
                .Name = "SubmissionTypeCode"
                .ColumnName = "SUBMISSION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Submission Type Code"
                .Description = "This code property displays the Submission Type Code."
                ' The fourth key part is a code property, not a string column. It is still the
                ' value that Fill filters on and that every child list pairs on.
                .KeyPosition = 4
                .IsRequired = True
                ' Only update is read-only here, so a submission type code can be given when the
                ' row is inserted but not changed afterwards. The other three key columns are
                ' read-only on insert as well.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                ' Its list is SUBMISSION_TYPE, so values of the fourth key part come from that
                ' code list, while the other three key parts are plain strings.
                .Parameters.Add(New CodeParameter("Type", "SUBMISSION_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' WebSubmittalOverrideCode is optional and has no rule linking it to the web
                ' submittal dates.
                .Name = "WebSubmittalOverrideCode"
                .ColumnName = "WEB_SUBMITTAL_OVERRIDE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Web Submittal Override Code"
                .Description = "This code property displays the Web Submittal Override Code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "WEB_SUBMITTAL_OVERRIDE", False))
            End With
            schema.Add(ColumnCode)

            ColumnCode = New CodePropertyInfo
            With ColumnCode
                ' ContributorDesignationCode is the last code property, drawn from the
                ' CONTRIBUTOR_DESIGNATION list.
                .Name = "ContributorDesignationCode"
                .ColumnName = "CONTRIBUTOR_DESIGNATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Contributor Designation Code"
                .Description = ""
                ' This code is required even though it has an empty description. A new row does
                ' not meet the required rule until it has a contributor designation.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "CONTRIBUTOR_DESIGNATION", False))
            End With
            schema.Add(ColumnCode)


#End Region

#Region "List Properties"

            ' List properties describe related collections, not columns. None of them sets a
            ' ColumnName, and each describes its link through Relationship.
            ColumnList = New ListPropertyInfo
            With ColumnList
                .Name = "AbstractCallInfo"
                ' Type is the single item interface, while TargetCollectionInterface is the
                ' collection interface. With MaxOccurs 1 this list holds no more than one call for
                ' each submission type.
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCall)
                .PropertyType = PropertyTypeEnum.ListProperty
                ' Every list property in this schema leaves Caption empty.
                .Caption = ""
                .Description = "This list property displays information about the Call for Participation."
                .IsValueType = False
                ' TargetCollectionInterface names the plural IAbstractCalls collection that holds
                ' the related call.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCalls)
                ' With MinOccurs 0, the schema does not require a related call.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This joins on the three call-level keys only, without SubmissionTypeCode,
                ' because one call sits above many submission types. It uses
                ' ValuePropogationFlags.None, where the owned lists below use CopyOnInsert.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                ' OrganizationUnitId is matched by the same property name on both sides, as are
                ' all pairs in every relationship here.
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                ' The call join stops at AbstractCallCode. SubmissionTypeCode is not part of the
                ' call's key in this relationship.
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.None))
                ' This is an Association, while every other list in this schema except
                ' VolunteerEventJob's sibling rules is a Composition. Together with MaxOccurs 1
                ' above, it yields at most one call.
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ' Setting the local to Nothing only drops the variable's reference. The object already
            ' passed to schema.Add is not affected, and the next block assigns a fresh
            ' ListPropertyInfo.
            ColumnList = Nothing

            ' AbstractSubmissions is the first of the multi-row child lists, and the first one
            ' joined on all four key parts.
            ColumnList = New ListPropertyInfo
            With ColumnList
                .Name = "AbstractSubmissions"
                ' Here both Type and TargetCollectionInterface are the collection interface. This
                ' differs from the two single-row lists, which put the item interface in Type.
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays submissions to the submission type."
                ' IsValueType is False for every list property.
                .IsValueType = False
                ' Type and TargetCollectionInterface name the same interface here. The same holds
                ' for every multi-row child list that follows.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
                .Relationship.MinOccurs = 0
                ' MinOccurs 0 and MaxOccurs 0 appear on every multi-row child list. The two
                ' single-row lists use MaxOccurs 1 instead.
                .Relationship.MaxOccurs = 0
                ' Every owned child list is joined on the full four-part key and marked
                ' CopyOnInsert. These pairs must name the same four properties that carry
                ' KeyPosition 1 to 4 above, so a change to the key has to be repeated in every
                ' list block.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                ' Composition marks these lists as owned by the submission type. The link to the
                ' call above is an Association instead.
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ' AbstractCallSubmissionTypeAuthorDisclosureControls follows the same owned-list
            ' pattern as AbstractSubmissions, with identical pairs and flags.
            ColumnList = New ListPropertyInfo
            With ColumnList
                ' This list and UseAuthorDisclosureQuestionFlag are declared independently, and
                ' the flag does not switch this list on or off in the schema.
                .Name = "AbstractCallSubmissionTypeAuthorDisclosureControls"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays author disclosure controls."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The disclosure question controls list has no schema link to
                ' UseSubmissionDisclosureQuestionFlag.
                .Name = "AbstractCallSubmissionTypeDisclosureQuestionControls"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays disclosure question controls."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The keywords list is joined on the full key. The list of permitted keyword codes
                ' comes from ValidationKeywordCode, not from this list.
                .Name = "AbstractCallSubmissionTypeKeywords"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeywords)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays keywords assigned to the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeywords)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The topics list is owned by the submission type and copies the four key values
                ' to each new topic row on insert.
                .Name = "AbstractCallSubmissionTypeTopics"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopics)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays topic codes assigned to the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopics)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The product links list follows the same four-pair CopyOnInsert pattern as the
                ' lists above.
                .Name = "AbstractCallSubmissionTypeProductLinks"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays products linked to the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The review boards list is a Composition like the other owned lists, with no
                ' upper limit, since MaxOccurs is 0.
                .Name = "AbstractCallSubmissionTypeReviewBoards"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays review boards."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The reviewers list is separate from the reviewer evaluation controls list below.
                ' Both join on the same four keys.
                .Name = "AbstractCallSubmissionTypeReviewers"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays reviewers linked to the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The reviewer evaluation controls list is an owned list joined on the full key,
                ' like the reviewers list.
                .Name = "AbstractCallSubmissionTypeReviewerEvaluationControls"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays evaluation controls for evaluating the reviewers."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The staff list is owned by the submission type. The transient StaffNamesAndRoles
                ' is a separate string, and this schema gives no formula deriving it from the
                ' list.
                .Name = "AbstractCallSubmissionTypeStaffs"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaffs)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays staff associated with the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaffs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The scoring controls list has no schema link to any of the count or flag
                ' columns.
                .Name = "AbstractCallSubmissionTypeScoringControls"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays scoring controls for the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The text block controls list is declared independently of UseTextBlocksFlag.
                .Name = "AbstractCallSubmissionTypeTextBlockControls"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays controls for creating text blocks."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' VolunteerEventJob is the only list named in the singular with no plural suffix,
                ' and it uses an interface from the VolunteerInfo namespace.
                .Name = "VolunteerEventJob"
                ' This list comes from the VolunteerInfo namespace and has MaxOccurs 1, like
                ' AbstractCallInfo. Even so, it is a Composition joined on all four keys with
                ' CopyOnInsert, in the same way as the owned AbstractInfo lists.
                .Type = GetType(CALNENIX.API.VolunteerInfo.IVolunteerEventJob)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays volunteer event jobs. "
                .IsValueType = False
                ' The collection interface also comes from VolunteerInfo, so this relationship
                ' reaches outside the AbstractInfo namespace.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.VolunteerInfo.IVolunteerEventJobs)
                .Relationship.MinOccurs = 0
                ' With MaxOccurs 1, this list holds at most one volunteer event job for each
                ' submission type.
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The instructions list follows the standard owned-list pattern with the full
                ' four-part key.
                .Name = "AbstractCallSubmissionTypeInstructions"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstructions)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays instructions for the submission type."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeInstructions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The name AbstractCallSubmissionTypeReviewProcessList is used as it stands, and
                ' its Type and target interface carry the same name.
                .Name = "AbstractCallSubmissionTypeReviewProcessList"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays how the review process should proceed."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing

            ColumnList = New ListPropertyInfo
            With ColumnList
                ' The file type controls list is the last list property. The schema does not link
                ' it to AllowWebAttachmentFlag or to MaxFileSizeMB.
                .Name = "AbstractCallSubmissionTypeFileTypeControls"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the different allowable attachment file types."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.CopyOnInsert))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.Public
            End With
            schema.Add(ColumnList)
            ColumnList = Nothing


#End Region

#Region "Transient Properties"

            ' Transient properties have no ColumnName, unlike every data column above, although
            ' PropertyType is still DataProperty. The schema fixes only their name, type and
            ' default; nothing here sets their values.
            Dim ColumnTransientBoolean As New BooleanValuePropertyInfo
            With ColumnTransientBoolean
                ' IsSubmissionTypeActive is the first of three transient flags. None of them has a
                ' ColumnName or a TypeRef.
                .Name = "IsSubmissionTypeActive"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property calculates whether the submission type is active."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' All three transient flags default to False, so until something computes them a
                ' row reports the type as inactive and closed to submissions.
                .DefaultValue = False
            End With
            schema.Add(ColumnTransientBoolean)

            ' The New here matters because the variable is reused. Without it, this block would
            ' rename and redescribe the IsSubmissionTypeActive object that was already passed to
            ' schema.Add.
            ColumnTransientBoolean = New BooleanValuePropertyInfo
            ' This block sets up IsSubmissionAllowed with the same settings as
            ' IsSubmissionTypeActive apart from Name and Description.
            With ColumnTransientBoolean
                .Name = "IsSubmissionAllowed"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property determines whether you can submit submissions to the submission type."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            schema.Add(ColumnTransientBoolean)

            ' IsWebSubmissionAllowed is separate from IsSubmissionAllowed, and the schema does not
            ' make one depend on the other.
            ColumnTransientBoolean = New BooleanValuePropertyInfo
            With ColumnTransientBoolean
                .Name = "IsWebSubmissionAllowed"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property determines whether you can submit submissions to the submission type via the Web."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            schema.Add(ColumnTransientBoolean)

            ' The totals are Int64 with a default of 0. Unlike the stored count columns, they have
            ' no MinValue or MaxValue.
            Dim ColumnTransientLong As New LongValuePropertyInfo
            ' TotalSubmissions is the first of six transient totals, all Int64 with a default of 0
            ' and no TypeRef.
            With ColumnTransientLong
                ' TotalSubmissions has no stored counterpart. MaxSubmissions is the stored limit,
                ' but no rule compares the two.
                .Name = "TotalSubmissions"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property calculates the total number of submitted submissions for the submission type."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(ColumnTransientLong)

            ColumnTransientLong = New LongValuePropertyInfo
            With ColumnTransientLong
                ' The name TotalCallStructureFinalistSubmissions is used as it stands. Its stored
                ' limit counterpart is MaxFinalistSubmissions.
                .Name = "TotalCallStructureFinalistSubmissions"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property counts the total number of finalist abstracts submitted for the call submission type."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(ColumnTransientLong)

            ColumnTransientLong = New LongValuePropertyInfo
            With ColumnTransientLong
                ' TotalSubmissionTypeAcceptedSubmissions sits beside the stored
                ' MaxAcceptedSubmissions, and the schema does not compare the two.
                .Name = "TotalSubmissionTypeAcceptedSubmissions"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property counts the total number of accepted submissions submitted for the call submission type.  "
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(ColumnTransientLong)

            ' The last three totals carry captions, while the first three leave Caption empty.
            ColumnTransientLong = New LongValuePropertyInfo
            With ColumnTransientLong
                .Name = "TotalSubmissionsNeedStaffAction"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Total Submissions Need Staff Action"
                .Description = "This transient property calculates the number of submissions awaiting staff action."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(ColumnTransientLong)

            ColumnTransientLong = New LongValuePropertyInfo
            With ColumnTransientLong
                ' TotalSubmissionsUnassigned starts at 0 like the other totals, and nothing in
                ' this schema computes it.
                .Name = "TotalSubmissionsUnassigned"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Total Submissions Unassigned"
                .Description = "This transient property calculates the number of submissions still waiting to be assigned."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(ColumnTransientLong)

            ColumnTransientLong = New LongValuePropertyInfo
            With ColumnTransientLong
                ' TotalSubmissionsAwaitingFinalDecision is the last Int64 transient, and it also
                ' has a caption.
                .Name = "TotalSubmissionsAwaitingFinalDecision"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Total Submissions Awaiting Final Decision"
                .Description = "This transient property calculates the number of submissions still awaiting a final decision."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0
            End With
            schema.Add(ColumnTransientLong)

            ' This is the only transient string, and it has no MaxLength.
            Dim ColumnTransientString As New StringValuePropertyInfo
            With ColumnTransientString
                ' StaffNamesAndRoles is a transient string with an empty caption and no
                ' DefaultValue, unlike the other nine transient properties, which each set a
                ' default.
                .Name = "StaffNamesAndRoles"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property displays the Staff Label Name and Role."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            ' StaffNamesAndRoles is the last property added, and it completes the schema before
            ' registration.
            schema.Add(ColumnTransientString)

#End Region

            ' Every property is added before the schema goes into Schemas, and this is the only
            ' place in the class where it is registered.
            Schemas.Add(schema)

        End Sub
#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Returns the property descriptors of the item type, not of this collection, so bound
        ''' lists can build their columns from the item's members. The concrete type is resolved
        ''' through App each time this is called, not fixed when the code is compiled.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The item interface is mapped to a concrete type each time this runs. If App returns
            ' Nothing, the GetMethod call on the next line throws NullReferenceException.
            Dim APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType))
            ' FlattenHierarchy together with Static lets GetMethod find a public shared
            ' PropertyDescriptors that is declared on a base class of the item type. If more than
            ' one public shared method of that name matches, GetMethod raises
            ' AmbiguousMatchException instead of returning Nothing.
            Dim method As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' Example: an item type that declares a Public Shared Function PropertyDescriptors
            ' takes the Else branch. An item type that declares none, or only a non-public or
            ' instance method of that name, comes here, because the flags above match public
            ' shared methods only.
            If method Is Nothing Then
                ' When the item type has no shared PropertyDescriptors, this returns the standard
                ' component-model descriptors of that type. Callers therefore always receive a
                ' collection from one branch or the other.
                Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
            Else
                ' The method is shared, so it is invoked with no target and no arguments. An
                ' exception raised inside it reaches the caller wrapped in a
                ' TargetInvocationException. A return value of any other type fails the DirectCast
                ' with InvalidCastException.
                Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
