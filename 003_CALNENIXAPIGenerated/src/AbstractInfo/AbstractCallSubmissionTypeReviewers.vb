' Defines a bindable, serializable collection of reviewer assignments, each tying one customer to
' one submission type of an abstract call within an organization and organization unit.
' InitializeClass resolves the list and item interfaces to concrete runtime types.
' InitializeSchema reads that list interface to build the metadata for the
' ABS_CALL_SUBMISSION_TYPE_REVIEWER table: column mappings, value ranges, code lookups, links to
' customer, reviewer, committee, staff and submission type records, a dependent list of submission
' reviewers, and a six-column uniqueness rule. The typed indexer and add, create, remove and fill
' members wrap base collection operations and cast to the reviewer item interface.
' PropertyDescriptors gives data binding the item's properties, using the item type's own
' descriptor method when it has one.
#Region " Imports "
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

#End Region

Namespace AbstractInfo
    ''' <summary>
    ''' Serializable pairs with the deserialization constructor below so the collection can
    ''' round-trip through a formatter. Bindable and ListBindable mark the class and its items for
    ''' designer and list data binding. The Description text is what such designers show for the
    ''' type.
    ''' </summary>
    <Serializable(),
        Description("A collection of Abstract Call Submission Type Reviewer objects"),
        Bindable(True),
        ListBindable(True)>
    Public Class AbstractCallSubmissionTypeReviewers
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers

#Region " Constructors "
        ''' <summary>
        ''' Parameterless form; all identity and schema setup is left to the base class and the
        ''' overrides below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit. These match the
        ''' OrganizationId and OrganizationUnitId columns, which the schema makes read-only on
        ''' insert and update.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of another business object, as used for list
        ''' properties such as AbstractSubmissionReviewers declared in the schema below.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        'Deserialization constructor
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Required by the Serializable attribute; the base class restores state from the
            ' serialization info.
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Protected Methods "
        ''' <summary>
        ''' Sets the collection's identity and its interface-to-type mapping. InitializeSchema reads
        ''' _ListInterface to name the schema, so this setup has to be in place before the schema is
        ''' built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so a name already given, for
            ' example through the (Name, ParentObject) constructor, is kept.
            If Me.Name.Length = 0 Then Me.Name = "AbstractCallSubmissionTypeReviewers"
            ' Places the collection in the AbstractInfo namespace enum value, matching the VB
            ' Namespace it is declared in.
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
            _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers)
            ' The concrete list type is looked up at run time from the interface through App
            ' rather than being fixed here, so the type used depends on App's interface-to-type
            ' mapping.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer)
            ' Same lookup for the item type; items created or returned by this collection are of
            ' this resolved type and are handed out through the item interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer required by the list interface. It returns Nothing rather than throwing
        ''' when the index is outside the list.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers.Item
            Get
                ' With three items, indexes 0 to 2 pass. Index 3 fails the upper check and -1
                ' fails the lower check, so both return Nothing. And evaluates both sides, which
                ' is harmless here because neither side has side effects.
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    ' The base item is cast to the reviewer interface. An element of some other
                    ' type would raise InvalidCastException here instead of returning Nothing.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer)
                End If
                ' Callers must test for Nothing, because an out-of-range index does not raise an
                ' error.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the single assignment with the given ID by replacing any current filter with one
        ''' on the ID and then running the base Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(AbstractCallSubmissionTypeReviewerId As Long)
            ' Reset clears earlier criteria first; without it, the ID condition would be combined
            ' with whatever filter was set before.
            Filter.Reset()
            ' The filter takes string values, so the Long is converted with CStr; for example 42
            ' becomes "42".
            Filter.Add("AbstractCallSubmissionTypeReviewerId", CStr(AbstractCallSubmissionTypeReviewerId))
            ' The parameterless base Fill runs the query using the filter just set.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds through the base and reports the last index afterwards. For example, if the list
        ''' held two items before the call, Count becomes 3 and 2 is returned.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew so that callers using this type get the reviewer interface
        ''' back. A call made through a base-typed reference still reaches the base version.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Create new instance of the business object 
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers.CreateNew
            ' BaseCreateNew builds an item of the configured item type. Nothing in this method
            ' adds it to the list; compare AddNew.
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew
            ' Marking the item as new lets the persistence layer treat it as a row to insert
            ' rather than update.
            oItem.IsNewObjectFlag = True
            Return CType(oItem, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer)
        End Function

        ''' <summary>
        ''' Shadowed like AddNew so the interface's typed Remove maps to the base removal.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema for this collection. Every value property, code lookup,
        ''' relationship and unique constraint is registered on one ISchema, which is added to
        ''' Schemas only at the end. Unique-constraint lookups by name depend on the properties
        ''' already being registered, so the order of the blocks matters.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim AbstractCallSubmissionTypeReviewerIdPI As LongValuePropertyInfo
            Dim OrganizationIdPI As StringValuePropertyInfo
            Dim OrganizationUnitIdPI As StringValuePropertyInfo
            Dim AbstractCallCodePI As StringValuePropertyInfo
            Dim SubmissionTypeCodePI As StringValuePropertyInfo
            Dim ReasonForParticipationCodePI As CodePropertyInfo
            Dim ParticipationStatusCodePI As CodePropertyInfo
            Dim ParticipationStatusDatePI As DateValuePropertyInfo
            Dim ReviewerSourceCodePI As CodePropertyInfo
            Dim CommentsPI As StringValuePropertyInfo
            Dim ReviewerRoleCodePI As CodePropertyInfo
            Dim AddedByPI As StringValuePropertyInfo
            Dim AddedOnPI As DateValuePropertyInfo
            Dim ChangedByPI As StringValuePropertyInfo
            Dim ChangedOnPI As DateValuePropertyInfo
            Dim ConcurrencyIdPI As LongValuePropertyInfo
            Dim NumberOfAssignmentsPI As IntegerValuePropertyInfo
            Dim NumberOfOpenAssignmentsPI As IntegerValuePropertyInfo
            Dim NoOfPendingAssignmentInvitesPI As IntegerValuePropertyInfo
            Dim NoOfDeclinedAssignmentsPI As IntegerValuePropertyInfo
            Dim MasterCustomerIdPI As StringValuePropertyInfo
            Dim SubCustomerIdPI As IntegerValuePropertyInfo
            Dim EmailAddressPI As StringValuePropertyInfo
            Dim AppointmentDatePI As DateValuePropertyInfo

            Dim CommitteeMemberIdPI As LongValuePropertyInfo
            Dim SourceCommitteeMasterCustomerIdPi As StringValuePropertyInfo
            Dim SourceCommitteeSubCustomerIdPI As IntegerValuePropertyInfo

            Dim CustomerInfoPI As ListPropertyInfo
            Dim AbstractReviewerInfoPI As ListPropertyInfo
            Dim CommitteeMemberInfoPI As ListPropertyInfo
            Dim AbstractCallSubmissionTypeStaffInfoPI As ListPropertyInfo
            Dim CommitteeInfoPI As ListPropertyInfo
            Dim AbstractCallSubmissionTypeInfoPI As ListPropertyInfo
            Dim AbstractSubmissionReviewersPI As ListPropertyInfo

            ' All property infos below are added to this schema object. It is registered with the
            ' collection only after the With block finishes.
            Dim ss As ISchema = New Schema
            With ss
                ' The schema is named after the list interface's full name, which is why
                ' _ListInterface must be set by InitializeClass first.
                .Name = _ListInterface.FullName
                .ItemCaption = "Abstract Call Submission Type Reviewer"
                ' Every ColumnName below refers to a column of this table.
                .TableName = "ABS_CALL_SUBMISSION_TYPE_REVIEWER"
                ' The target is a table, not another database object type such as a view.
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table


                'Property Infos================================
                AbstractCallSubmissionTypeReviewerIdPI = New LongValuePropertyInfo
                With AbstractCallSubmissionTypeReviewerIdPI
                    .Name = "AbstractCallSubmissionTypeReviewerId"
                    .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEWER_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Abstract Call Submission Type Reviewer Id"
                    .Description = "This value property displays the unique ID given to the reviewer for their assignment to the current call submission type."
                    .IsValueType = True
                    ' The ID is auto-numbered and flagged as generated up front, so new items are
                    ' given their key when they are created, before any save.
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    ' Required and read-only on update: once assigned, the key does not change.
                    .IsReadOnly.OnUpdate = True
                    ' KeyPosition 1 makes this the first and only key column in this schema. The
                    ' unique constraint at the end adds a second, business-level identity.
                    .KeyPosition = 1
                    .MinValue = 0
                    ' Allowed range is 0 through 999999999999, the same bounds used by
                    ' CommitteeMemberId and ConcurrencyId.
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "NUMERIC_ID"
                End With
                ss.Add(AbstractCallSubmissionTypeReviewerIdPI)

                OrganizationIdPI = New StringValuePropertyInfo
                With OrganizationIdPI
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Organization Id"
                    .Description = "This value property displays the the organization that owns the abstract call submission type to which the reviewer is being assigned."
                    .IsValueType = True
                    .IsRequired = True
                    ' Read-only on insert as well as update, so the organization cannot be set
                    ' through ordinary property assignment at either stage. The same applies to
                    ' the unit, call and submission type codes below.
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    ' Values are uppercased and limited to 8 characters; OrganizationUnitId uses
                    ' the same rules and the same ORG type reference.
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "ORG"
                End With
                ss.Add(OrganizationIdPI)

                OrganizationUnitIdPI = New StringValuePropertyInfo
                With OrganizationUnitIdPI
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the the organization unit that owns the abstract call submission type to which the reviewer is being assigned."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "ORG"
                End With
                ss.Add(OrganizationUnitIdPI)

                AbstractCallCodePI = New StringValuePropertyInfo
                With AbstractCallCodePI
                    .Name = "AbstractCallCode"
                    .ColumnName = "ABS_CALL_CODE"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Abstract Call Code"
                    .Description = "This value property identifies the call for papers or call for participation related to the call submission type to which the reviewer is being added."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    ' Call codes and submission type codes share the PRODUCT_CODE type reference
                    ' and a 24-character limit.
                    .MaxLength = 24
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "PRODUCT_CODE"
                End With
                ss.Add(AbstractCallCodePI)

                SubmissionTypeCodePI = New StringValuePropertyInfo
                With SubmissionTypeCodePI
                    .Name = "SubmissionTypeCode"
                    .ColumnName = "SUBMISSION_TYPE_CODE"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Submission Type Code"
                    .Description = "This value property identifies the call submission type to which the reviewer is being added."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnInsert = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 24
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "PRODUCT_CODE"
                End With
                ss.Add(SubmissionTypeCodePI)

                MasterCustomerIdPI = New StringValuePropertyInfo
                With MasterCustomerIdPI
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Master Customer Id"
                    .Description = "This value property identifies the customer ID of the reviewer selected for the call submission type.  "
                    .IsValueType = True
                    .IsRequired = True
                    ' Unlike the four scope columns, the customer can be set on insert but is
                    ' frozen on update. Assigning a different reviewer therefore means a new row,
                    ' not an edit.
                    .IsReadOnly.OnUpdate = True
                    ' The length comes from runtime parameters rather than a constant, so it
                    ' follows the installation's configured customer ID length.
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    ' Configured to left-pad with the character "0" and no prefix. Under that
                    ' rule, with a configured length of 8, "123" would become "00000123".
                    .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "CUSTOMER_ID"
                End With
                ss.Add(MasterCustomerIdPI)

                SubCustomerIdPI = New IntegerValuePropertyInfo
                With SubCustomerIdPI
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Sub Customer Id"
                    .Description = "This value property identifies the customer ID of the reviewer selected for the call submission type. "
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    ' Defaults to 0 and is limited to 0–999. Together with MasterCustomerId it
                    ' identifies the reviewer, and the pair is used in the customer, reviewer and
                    ' staff relationships below.
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "SUB_SEQUENCE"
                End With
                ss.Add(SubCustomerIdPI)

                EmailAddressPI = New StringValuePropertyInfo
                With EmailAddressPI
                    .Name = "EmailAddress"
                    .ColumnName = "EMAIL_ADDRESS"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Email Address"
                    .Description = "This value property identifies the reviewer's email address that will be used to generate email notifications to the reviewer.  This defaults to the reviewer�s primary email address, but can be changed."
                    .IsValueType = True
                    ' Optional field, up to 100 characters.
                    .MaxLength = 100
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                ss.Add(EmailAddressPI)

                AppointmentDatePI = New DateValuePropertyInfo
                With AppointmentDatePI
                    .Name = "AppointmentDate"
                    .ColumnName = "APPOINTMENT_DATE"
                    .Type = GetType(DateTime)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Appointment Date"
                    .Description = "This value property identifies the date the reviewer was assigned to the call submission type.  "
                    .IsValueType = True
                    .IsRequired = True
                    ' The default is the date part of the server's clock, read once when this
                    ' schema is built, not each time an item is created.
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "datetime"
                End With
                ss.Add(AppointmentDatePI)

                ParticipationStatusDatePI = New DateValuePropertyInfo
                With ParticipationStatusDatePI
                    .Name = "ParticipationStatusDate"
                    .ColumnName = "PARTICIPATION_STATUS_DATE"
                    .Type = GetType(DateTime)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Participation Status Date"
                    .Description = "This value property identifies the date the participation status of the reviewer assigned to the call submission type was set or changed.  This is set by the system, not by the user."
                    .IsValueType = True
                    .IsRequired = True
                    ' Uses the same server-date default as AppointmentDate, taken when the schema
                    ' is built.
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "datetime"
                End With
                ss.Add(ParticipationStatusDatePI)

                CommentsPI = New StringValuePropertyInfo
                With CommentsPI
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Comments"
                    .Description = "This value property identifies any additional comments about the reviewer."
                    .IsValueType = True
                    ' Optional free text of up to 2000 characters.
                    .MaxLength = 2000
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "COMMENTS_LONG"
                End With
                ss.Add(CommentsPI)

                CommitteeMemberIdPI = New LongValuePropertyInfo
                With CommitteeMemberIdPI
                    .Name = "CommitteeMemberId"
                    .ColumnName = "COM_COMMITTEE_MEMBER_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Committee Member Id"
                    .Description = "This value property identifies the the system ID of the committee member�s committee assignment."
                    .IsValueType = True
                    ' Not required, so rows for reviewers who did not come from a committee can
                    ' leave it empty. Once saved it is read-only, like the other source fields.
                    .IsReadOnly.OnUpdate = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "NUMERIC_ID"
                End With
                ss.Add(CommitteeMemberIdPI)

                SourceCommitteeMasterCustomerIdPi = New StringValuePropertyInfo
                With SourceCommitteeMasterCustomerIdPi
                    .Name = "SourceCommitteeMasterCustomerId"
                    .ColumnName = "SOURCE_COMMITTEE_MAST_CUST_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Source Committee Master Customer Id"
                    .Description = "This value property identifies the committee from which the committee member was selected to be added as a reviewer.   "
                    .IsValueType = True
                    .IsReadOnly.OnUpdate = True
                    ' Uses the same length, uppercase and zero-padding rules as MasterCustomerId,
                    ' so it can be matched against customer master IDs in the CommitteeInfo
                    ' relationship.
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "CUSTOMER_ID"
                End With
                ss.Add(SourceCommitteeMasterCustomerIdPi)

                SourceCommitteeSubCustomerIdPI = New IntegerValuePropertyInfo
                With SourceCommitteeSubCustomerIdPI
                    .Name = "SourceCommitteeSubCustomerId"
                    .ColumnName = "SOURCE_COMMITTEE_SUB_CUST_ID"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Source Committee Sub Customer Id"
                    .Description = "This value property identifies the committee from which the committee member was selected to be added as a reviewer.  "
                    .IsValueType = True
                    ' Required with a default of 0, while its master ID partner is optional. A row
                    ' with no source committee still carries 0 here.
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "SUB_SEQUENCE"
                End With
                ss.Add(SourceCommitteeSubCustomerIdPI)

                AddedOnPI = New DateValuePropertyInfo
                With AddedOnPI
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(DateTime)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    ' Required, but the schema gives no default; the value has to be supplied when
                    ' the record is created.
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "datetime"
                End With
                ss.Add(AddedOnPI)

                AddedByPI = New StringValuePropertyInfo
                With AddedByPI
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Added By"
                    .Description = "This value property displays the user ID of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "USER_ID"
                End With
                ss.Add(AddedByPI)

                ChangedOnPI = New DateValuePropertyInfo
                With ChangedOnPI
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(DateTime)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    ' ChangedOn and ChangedBy are optional, unlike AddedOn and AddedBy, so a
                    ' record that has never been modified can leave them empty.
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "datetime"
                End With
                ss.Add(ChangedOnPI)

                ChangedByPI = New StringValuePropertyInfo
                With ChangedByPI
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Changed By"
                    .Description = "This value property displays the user ID of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "USER_ID"
                End With
                ss.Add(ChangedByPI)

                ConcurrencyIdPI = New LongValuePropertyInfo
                With ConcurrencyIdPI
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    ' Required, with the same 0 to 999999999999 range as the ID columns.
                    .IsRequired = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "CONCURRENCY_ID"
                End With
                ss.Add(ConcurrencyIdPI)

                NumberOfAssignmentsPI = New IntegerValuePropertyInfo
                With NumberOfAssignmentsPI
                    .Name = "NumberOfAssignments"
                    .ColumnName = "NUMBER_OF_ASSIGNMENTS"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Number of review assignments"
                    .Description = "This value property identifies the number of assignments the reviewer has."
                    .IsValueType = True
                    ' Each assignment counter defaults to 0. This one and NumberOfOpenAssignments
                    ' set only an upper bound of 99999.
                    .DefaultValue = 0
                    .MaxValue = 99999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "COUNT_SMALL"
                End With
                ss.Add(NumberOfAssignmentsPI)

                NumberOfOpenAssignmentsPI = New IntegerValuePropertyInfo
                With NumberOfOpenAssignmentsPI
                    .Name = "NumberOfOpenAssignments"
                    .ColumnName = "NUMBER_OF_OPEN_ASSIGNMENTS"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "Number of open review assignments"
                    .Description = "This value property identifies the number of open assignments the reviewer has."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MaxValue = 99999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "COUNT_SMALL"
                End With
                ss.Add(NumberOfOpenAssignmentsPI)

                NoOfPendingAssignmentInvitesPI = New IntegerValuePropertyInfo
                With NoOfPendingAssignmentInvitesPI
                    .Name = "NoOfPendingAssignmentInvites"
                    .ColumnName = "NUMBER_OF_PENDING_ASSIGNMENT_INVITES"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "No Of Pending Assignment Invites"
                    .Description = "This Property Gives No Of Pending Assignment Invites for a Reviewer"
                    .IsValueType = True
                    .DefaultValue = 0
                    ' The pending-invite counter sets both bounds, 0 through 99999. The declined
                    ' counter below sets only its default.
                    .MinValue = 0
                    .MaxValue = 99999
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "int"
                End With
                ss.Add(NoOfPendingAssignmentInvitesPI)

                NoOfDeclinedAssignmentsPI = New IntegerValuePropertyInfo
                With NoOfDeclinedAssignmentsPI
                    .Name = "NoOfDeclinedAssignments"
                    .ColumnName = "NUMBER_OF_DECLINED_ASSIGNMENTS"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Value
                    .Caption = "No Of Declined Assignments"
                    .Description = "This Property Gives No Of Declined Assignments for a Reviewer"
                    .IsValueType = True
                    .DefaultValue = 0
                    .AccessModifier = AccessModifiers.Protected
                    .TypeRef = "int"
                End With
                ss.Add(NoOfDeclinedAssignmentsPI)

                ParticipationStatusCodePI = New CodePropertyInfo
                With ParticipationStatusCodePI
                    .Name = "ParticipationStatusCode"
                    .ColumnName = "PARTICIPATION_STATUS_CODE"
                    .IsValueType = True
                    ' Code properties hold an AppCode and are bound to a code list chosen by the
                    ' Type and Subsystem parameters; here the PARTICIPATION_STATUS list in the ABS
                    ' subsystem.
                    .PropertyType = PropertyTypeEnum.SystemGeneratedCode
                    .Type = GetType(AppCode)
                    .Caption = "Participation Status Code"
                    .Description = "This code property identifies the participation status of a reviewer."
                    ' Required, as are the source and role codes. The participation reason code
                    ' further down is optional.
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Protected
                    .Parameters.Add(New Core.CodeParameter("Type", "PARTICIPATION_STATUS"))
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "ABS"))
                End With
                ss.Add(ParticipationStatusCodePI)

                ReviewerSourceCodePI = New CodePropertyInfo
                With ReviewerSourceCodePI
                    .Name = "ReviewerSourceCode"
                    .ColumnName = "REVIEWER_SOURCE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.SystemGeneratedCode
                    .Type = GetType(AppCode)
                    .Caption = "Reviewer Source Code"
                    .Description = "This code property identifies the source of the call submission type reviewer.  "
                    .IsRequired = True
                    ' The source of a reviewer is fixed after insert, matching the other
                    ' read-only-on-update identity fields.
                    .IsReadOnly.OnUpdate = True
                    .AccessModifier = AccessModifiers.Protected
                    .Parameters.Add(New Core.CodeParameter("Type", "REVIEWER_SOURCE"))
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "ABS"))
                End With
                ss.Add(ReviewerSourceCodePI)

                ReviewerRoleCodePI = New CodePropertyInfo
                With ReviewerRoleCodePI
                    .Name = "ReviewerRoleCode"
                    .ColumnName = "REVIEWER_ROLE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.SystemGeneratedCode
                    .Type = GetType(AppCode)
                    .Caption = "Reviewer Role Code"
                    .Description = "This identifies the user defined field that identifies the role of the reviewer on the review board"
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Protected
                    ' Same parameter names as the codes above, added in the opposite order, to
                    ' select the ABS REVIEWER_ROLE list.
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "ABS"))
                    .Parameters.Add(New Core.CodeParameter("Type", "REVIEWER_ROLE"))
                End With
                ss.Add(ReviewerRoleCodePI)

                ReasonForParticipationCodePI = New CodePropertyInfo
                With ReasonForParticipationCodePI
                    ' The schema knows this property by its Name string, ParticipationReasonCode,
                    ' not by the variable name ReasonForParticipationCodePI. Lookups such as
                    ' ss("...") must use the Name.
                    .Name = "ParticipationReasonCode"
                    .ColumnName = "PARTICIPATION_REASON_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.SystemGeneratedCode
                    .Type = GetType(AppCode)
                    .Caption = "Participation Reason Code"
                    .Description = "This code property identifies the reason for a reviewer�s becoming inactive.  "
                    ' No IsRequired, so this reason code may be empty.
                    .AccessModifier = AccessModifiers.Protected
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "ABS"))
                    .Parameters.Add(New Core.CodeParameter("Type", "PARTICIPATION_REASON"))
                End With
                ss.Add(ReasonForParticipationCodePI)

                'Add appropriate relationships
                'CUSTOMER
                CustomerInfoPI = New ListPropertyInfo
                ' The first of several single-record links. Each relationship pairs a local
                ' property with a property on the target collection and caps matches at one.
                With CustomerInfoPI
                    .Name = "CustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property identifies information about the customer's record."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    ' MinOccurs 0 and MaxOccurs 1: a reviewer row may have no matching customer,
                    ' but never more than one.
                    .Relationship.MaxOccurs = 1
                    ' The customer is found by matching MasterCustomerId and SubCustomerId on both
                    ' sides.
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(CustomerInfoPI)

                AbstractReviewerInfoPI = New ListPropertyInfo
                With AbstractReviewerInfoPI
                    .Name = "AbstractReviewerInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list propert identifies information about the reviewer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The reviewer link adds organization and unit to the customer pair, so it
                    ' matches the reviewer record in the same organization unit as this
                    ' assignment.
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(AbstractReviewerInfoPI)

                'Commitee Member---------------
                CommitteeMemberInfoPI = New ListPropertyInfo
                With CommitteeMemberInfoPI
                    .Name = "CommitteeMemberInfo"
                    .Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMember)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property identifies information about the reviewer's committee membership."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMembers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The committee membership is matched only on CommitteeMemberId. When that
                    ' optional column is empty there is nothing to match, which MinOccurs 0
                    ' allows.
                    .Relationship.Add(New RelationshipPair("CommitteeMemberId", "CommitteeMemberId", True))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(CommitteeMemberInfoPI)

                'Abstract submission type staff
                AbstractCallSubmissionTypeStaffInfoPI = New ListPropertyInfo
                With AbstractCallSubmissionTypeStaffInfoPI
                    .Name = "AbstractCallSubmissionTypeStaffInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaff)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the submission type staff."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeStaffs)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The staff link uses the same six properties as the unique constraint at the
                    ' end, so it pairs this assignment with the staff record for the same person
                    ' on the same call submission type.
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                    .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True))
                    .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True))

                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True))

                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(AbstractCallSubmissionTypeStaffInfoPI)

                CommitteeInfoPI = New ListPropertyInfo
                With CommitteeInfoPI
                    .Name = "CommitteeInfo"
                    ' The committee is itself a customer record, so this link targets the customer
                    ' interface and collection rather than a committee type.
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the committee the reviewer is on."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The source-committee fields are mapped onto the customer's own
                    ' MasterCustomerId and SubCustomerId. This is why they share the customer ID
                    ' length and padding rules.
                    .Relationship.Add(New RelationshipPair("SourceCommitteeMasterCustomerId", "MasterCustomerId", True))
                    .Relationship.Add(New RelationshipPair("SourceCommitteeSubCustomerId", "SubCustomerId", True))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(CommitteeInfoPI)

                'Call submission info---------------
                AbstractCallSubmissionTypeInfoPI = New ListPropertyInfo
                With AbstractCallSubmissionTypeInfoPI
                    .Name = "AbstractCallSubmissionTypeInfo"
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the submission type to which the reviewer is assigned."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The submission type is matched on the four scope columns that are read-only
                    ' on insert and update, so the link cannot drift after the row exists.
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                    .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True))
                    .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(AbstractCallSubmissionTypeInfoPI)

                'This is a dependent collection
                'Add a relationship to the Abstract Submission Reviewers collection where the AbstractCallSubmissionTypeReviewerId = AbstractCallSubmissionTypeReviewerId
                AbstractSubmissionReviewersPI = New ListPropertyInfo
                With AbstractSubmissionReviewersPI
                    .Name = "AbstractSubmissionReviewers"
                    ' Unlike the links above, Type here is the collection interface itself,
                    ' because this property holds a whole child list rather than a single record.
                    .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the reviewers."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
                    .Relationship.MinOccurs = 0
                    ' OneToMany with MinOccurs 0, so an assignment may have no submission reviewer
                    ' rows at all.
                    .Relationship.MaxOccurs = 0
                    ' The only link in this schema that sets a propagation flag.
                    ' ParentInitializesChild marks this assignment as the side that supplies
                    ' AbstractCallSubmissionTypeReviewerId to the child rows.
                    .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeReviewerId", "AbstractCallSubmissionTypeReviewerId", True, ValuePropogationFlags.ParentInitializesChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Protected
                End With
                ss.Add(AbstractSubmissionReviewersPI)

                'Unique constraints
                ss.UniqueConstraints.Add(New PropertyInfoList)
                ' A new PropertyInfoList was just appended, so Count - 1 refers to it and the six
                ' properties are added to that list.
                With ss.UniqueConstraints(ss.UniqueConstraints.Count - 1)
                    ' These name lookups depend on every one of the six properties having been
                    ' added to ss above. Moving this block earlier, or renaming a property's Name,
                    ' breaks the constraint. Together they allow one row per customer, sub ID and
                    ' call submission type in an organization unit.
                    .Add(ss("OrganizationId"))
                    .Add(ss("OrganizationUnitId"))
                    .Add(ss("AbstractCallCode"))
                    .Add(ss("SubmissionTypeCode"))
                    .Add(ss("MasterCustomerId"))
                    .Add(ss("SubCustomerId"))
                End With

            End With

            ' Registered only after the properties, relationships and constraint are all in place,
            ' so the collection never holds a partly built schema.
            Schemas.Add(ss)
        End Sub
#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Shared, so binding code can get item property descriptors without an instance. It
        ''' resolves the item type the same way InitializeClass does.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Set up a reference to the item type
            Dim oObjType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer))
            ' Looks for a public static PropertyDescriptors on the item type. FlattenHierarchy
            ' includes static methods inherited from base classes, and adding the distinct flags
            ' with + gives the same value as combining them with Or. If more than one overload has
            ' this name, GetMethod throws AmbiguousMatchException.
            Dim mi As System.Reflection.MethodInfo = oObjType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static + Reflection.BindingFlags.Public + Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, descriptors come from standard TypeDescriptor
            ' reflection over the type's public properties.
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(oObjType)
            Else
                ' The target is a static method with no arguments, so it is invoked with Nothing
                ' for both the instance and the arguments. Its result is cast directly, and
                ' anything other than a PropertyDescriptorCollection raises InvalidCastException.
                Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class
End Namespace
