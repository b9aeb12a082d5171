' Provides a typed, data-bindable collection of abstract submission author disclosure records on
' top of BusinessObjectCollection. InitializeClass sets a default name and the namespace, and
' looks up the runtime list and item types from their interfaces through
' App.GetAPITypeForInterface. The Item, Add, AddNew, CreateNew and Remove members wrap the untyped
' base members and cast results to IAbstractSubmissionAuthorDisclosure. InitializeSchema builds
' one Schema that maps each property to a column of ABS_SUBMISSION_AUTHOR_DISCLOSURE, declares
' code lookups and four one-to-one associations, and registers it in Schemas. The shared
' PropertyDescriptors function hands descriptor lookup to the resolved item type.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

''' <summary>
''' Serializable goes with the SerializationInfo constructor below, and ListBindable and Bindable
''' let the collection act as a data-binding source.
''' </summary>
<Global.System.SerializableAttribute(), _
System.ComponentModel.Description("A collection of Abstract Submission Author Disclosure objects"), _
System.ComponentModel.ListBindable(True), _
System.ComponentModel.Bindable(True)> _
Public Class AbstractSubmissionAuthorDisclosures
    Inherits BusinessObjectCollection
    Implements Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures

    ''' <summary>
    ''' Parameterless construction passes straight to the base; this type adds no state of its own,
    ''' so every constructor only forwards.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Organization and organization unit ids are handed unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection belongs to a parent business object under a given name; the base
    ''' decides how Name and ParentObject are stored.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor paired with the Serializable attribute; without it, serialized
    ''' instances could not be rebuilt through the base.
    ''' </summary>
    Public Sub New(info As Global.System.Runtime.Serialization.SerializationInfo, context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when Name is empty, so a name already assigned by a
        ' constructor is kept.
        If Name.Length = 0 Then Name = "AbstractSubmissionAuthorDisclosures"
        CALNENIXNamespace = NamespaceEnum.AbstractInfo
        ' The list and item types are resolved from their interfaces at run time instead of being
        ' fixed here, so whatever concrete type App.GetAPITypeForInterface maps to each interface
        ' is the one used.
        _ListInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        ' The casts in Item, AddNew and CreateNew rely on stored items implementing this item
        ' interface.
        _ItemInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#Region " Item Accessor "

    ''' <summary>
    ''' Returns Nothing for an out-of-range index instead of raising an error; with three items,
    ''' index 2 returns the last item while 3 or -1 returns Nothing, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure Implements Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(Me(nIndex), Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure)
            Return Nothing
        End Get
    End Property

#End Region

#Region " Fill methods "

    ''' <summary>
    ''' Loads the rows matching one disclosure id, which is the only property with a KeyPosition in
    ''' the schema, so at most one record is expected.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionAuthorDisclosureId As Long)
        ' Reset clears earlier criteria first; without it, a filter left from a previous Fill
        ' would also restrict this query.
        Filter.Reset()
        ' The filter takes the value as text, so an id of 42 is added as "42" under the property
        ' name, not the column name.
        Filter.Add("AbstractSubmissionAuthorDisclosureId", CStr(AbstractSubmissionAuthorDisclosureId))
        Fill()
    End Sub

#End Region

#Region " Add/Remove methods "

    ''' <summary>
    ''' Reports the new item's position as Count - 1 after the base add; a list holding two items
    ''' returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure
        ' DirectCast raises an InvalidCastException if the base creates an object that does not
        ' implement the item interface.
        Return DirectCast(MyBase.AddNew(), Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure)
    End Function

    'this method creates a new unsaved child Item and returns it WITHOUT adding it to the list
    Public Overloads Function CreateNew() As Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure Implements Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures.CreateNew
        Dim Ref As IBusinessObject = MyBase.BaseCreateNew()
        ' The new-object flag is set on a fresh instance that is not in the list; the caller must
        ' add it, for example with Add, for the collection to hold it.
        Ref.IsNewObjectFlag = True
        Return DirectCast(Ref, Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure)
    End Function

    Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure)
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Schema names use _ListInterface.FullName, so _ListInterface must already be assigned by
    ''' InitializeClass when this runs; each property info gives the property name, its column, its
    ''' type and its rules for required, read-only and range checks.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim PropertyInfo As ISchema

        ' One Schema describes the whole table; it is built here and then stored in Schemas at the
        ' end.
        PropertyInfo = New Schema()
        PropertyInfo.Name = Me._ListInterface.FullName
        PropertyInfo.ItemCaption = "Abstract Submission Author Disclosure"
        PropertyInfo.TableName = "ABS_SUBMISSION_AUTHOR_DISCLOSURE"
        PropertyInfo.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

        ' The primary id is auto-numbered and generated up front, is the only property with
        ' KeyPosition 1, and cannot change on update; its range of 0 to 999999999999 allows up to
        ' twelve digits.
        Dim AbstractSubmissionAuthorDisclosureIdProperty As New LongValuePropertyInfo()
        With AbstractSubmissionAuthorDisclosureIdProperty
            .Name = "AbstractSubmissionAuthorDisclosureId"
            .ColumnName = "ABS_SUBMISSION_AUTHOR_DISCLOSURE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Abstract Submission Author Disclosure Id"
            .Description = "This value property displays the system generated, unique Abstract Submission Author Disclosure ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "NUMERIC_ID"
        End With
        PropertyInfo.Add(AbstractSubmissionAuthorDisclosureIdProperty)

        ' Unlike the primary id, this author id is read-only on insert as well as update, and it
        ' is the local side of the AbstractSubmissionAuthorInfo association defined below.
        Dim AbstractSubmissionAuthorIdProperty As New LongValuePropertyInfo()
        With AbstractSubmissionAuthorIdProperty
            .Name = "AbstractSubmissionAuthorId"
            .ColumnName = "ABS_SUBMISSION_AUTHOR_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Abstract Submission Author Id"
            .Description = "This value property displays the system-generated ID for the submissions author, which is needed because authors do not have to have a record in the Customer table.  "
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "NUMERIC_ID"
        End With
        PropertyInfo.Add(AbstractSubmissionAuthorIdProperty)

        ' Not required, so a disclosure may have no customer disclosure; when set, it joins to
        ' CustomerDisclosureInfo below.
        Dim CustomerDisclosureIdProperty As New LongValuePropertyInfo()
        With CustomerDisclosureIdProperty
            .Name = "CustomerDisclosureId"
            .ColumnName = "CUS_DISCLOSURE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Customer Disclosure Id"
            .Description = "This value property is a system-generated ID that uniquely identifies each customer disclosure record."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "NUMERIC_ID"
        End With
        PropertyInfo.Add(CustomerDisclosureIdProperty)

        ' The maximum length comes from the runtime CustomerIDLength parameter rather than a fixed
        ' number, and values are upper-cased and left-padded with the character zero.
        Dim RelatedMasterCustomerIdProperty As New StringValuePropertyInfo()
        With RelatedMasterCustomerIdProperty
            .Name = "RelatedMasterCustomerId"
            .ColumnName = "RELATED_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Related Master Customer Id"
            .Description = "This value property displays the Related Master Customer ID."
            .IsValueType = True
            ' CInt converts the runtime parameter to an Integer when the schema is built, so a
            ' later change to the parameter does not alter this schema.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.ALL_UPPER_CASE
            .PaddingDirection = StringPaddingDirectionEnum.PAD_LEFT
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "CUSTOMER_ID"
        End With
        PropertyInfo.Add(RelatedMasterCustomerIdProperty)

        ' Sub id is required, defaults to 0 and is limited to 0 through 999; together with
        ' RelatedMasterCustomerId it forms the two-column join used by RelatedCustomerInfo.
        Dim RelatedSubCustomerIdProperty As New IntegerValuePropertyInfo()
        With RelatedSubCustomerIdProperty
            .Name = "RelatedSubCustomerId"
            .ColumnName = "RELATED_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Related Sub Customer Id"
            .Description = "This value property displays the Related Sub Customer ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "SUB_SEQUENCE"
        End With
        PropertyInfo.Add(RelatedSubCustomerIdProperty)

        ' Required name text capped at 80 characters.
        Dim RelatedCustomerNameProperty As New StringValuePropertyInfo()
        With RelatedCustomerNameProperty
            .Name = "RelatedCustomerName"
            .ColumnName = "RELATED_CUSTOMER_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Related Customer Name"
            .Description = "This value property displays the Related Customer Name."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "FULL_NAME"
        End With
        PropertyInfo.Add(RelatedCustomerNameProperty)

        ' Begin and end dates are optional, and this schema sets no rule that the end date follows
        ' the begin date.
        Dim BeginDateProperty As New DateValuePropertyInfo()
        With BeginDateProperty
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Begin Date"
            .Description = "This value property identifies the begin date of the disclosure relationship."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        PropertyInfo.Add(BeginDateProperty)

        Dim EndDateProperty As New DateValuePropertyInfo()
        With EndDateProperty
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "End Date"
            .Description = "This value property identifies the end date of the disclosure relationship."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        PropertyInfo.Add(EndDateProperty)

        ' Optional product text capped at 2000 characters, the same limit as Comments.
        Dim DisclosureProductDescriptionProperty As New StringValuePropertyInfo()
        With DisclosureProductDescriptionProperty
            .Name = "DisclosureProductDescription"
            .ColumnName = "DISCLOSURE_PRODUCT_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Disclosure Product Description"
            .Description = "This value property displays the product's description if the disclosure involves a specific product."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "COMMENTS_LONG"
        End With
        PropertyInfo.Add(DisclosureProductDescriptionProperty)

        Dim DisclosureVerificationDateProperty As New DateValuePropertyInfo()
        With DisclosureVerificationDateProperty
            .Name = "DisclosureVerificationDate"
            .ColumnName = "DISCLOSURE_VERIFICATION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Disclosure Verification Date"
            .Description = "This value property identifies the date the disclosure was created or verified.  If the author has a record in the Customer table, the disclosure "
            .IsValueType = True
            .IsRequired = True
            ' App.ServerDateTime.Date is read once when InitializeSchema runs, so the default is
            ' the server date at schema-build time with the time cut to midnight, not the date of
            ' each insert.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        PropertyInfo.Add(DisclosureVerificationDateProperty)

        ' Required user id, capped at 20 characters and stored upper-case, matching the AddedBy
        ' and ChangedBy rules.
        Dim RespondentUserIdProperty As New StringValuePropertyInfo()
        With RespondentUserIdProperty
            .Name = "RespondentUserId"
            .ColumnName = "RESPONDENT_USER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Respondent User Id"
            .Description = "This value property displays the user ID of the person who entered the authorï¿½s disclosure information."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ALL_UPPER_CASE
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "USER_ID"
        End With
        PropertyInfo.Add(RespondentUserIdProperty)

        ' Optional free text, capped at 2000 characters.
        Dim CommentsProperty As New StringValuePropertyInfo()
        With CommentsProperty
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Comments"
            .Description = "This value property allows for additional information about the authorï¿½s disclosure.  "
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "COMMENTS_LONG"
        End With
        PropertyInfo.Add(CommentsProperty)

        ' Creation audit fields ADDDATE and ADDOPER are required, while the change fields MODDATE
        ' and MODOPER below are optional, so a record that was never changed can leave them empty.
        Dim AddedOnProperty As New DateValuePropertyInfo()
        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        PropertyInfo.Add(AddedOnProperty)

        Dim AddedByProperty As New StringValuePropertyInfo()
        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ALL_UPPER_CASE
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "USER_ID"
        End With
        PropertyInfo.Add(AddedByProperty)

        ' Optional, since a record that has not yet been modified has no change date.
        Dim ChangedOnProperty As New DateValuePropertyInfo()
        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        PropertyInfo.Add(ChangedOnProperty)

        Dim ChangedByProperty As New StringValuePropertyInfo()
        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ALL_UPPER_CASE
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "USER_ID"
        End With
        PropertyInfo.Add(ChangedByProperty)

        ' Required concurrency value in the same twelve-digit range as the ids.
        Dim ConcurrencyIdProperty As New LongValuePropertyInfo()
        With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "CONCURRENCY_ID"
        End With
        PropertyInfo.Add(ConcurrencyIdProperty)

        ' Required and fixed after insert; it links each disclosure to the control row through
        ' AbstractCallSubmissionTypeAuthorDisclosureControlInfo below.
        Dim AbstractCallSubmissionTypeAuthorDisclosureControlIdProperty As New LongValuePropertyInfo()
        With AbstractCallSubmissionTypeAuthorDisclosureControlIdProperty
            .Name = "AbstractCallSubmissionTypeAuthorDisclosureControlId"
            .ColumnName = "ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Abstract Call Submission Type Author Disclosure Control Id"
            .Description = "This value property displays the system generated, unique Abstract Call Submission Type Author Disclosure Control ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "NUMERIC_ID"
        End With
        PropertyInfo.Add(AbstractCallSubmissionTypeAuthorDisclosureControlIdProperty)

        ' Answer text has no MaxLength, unlike the other string properties here, and an empty
        ' description.
        Dim AuthorDisclosureAnswerTextProperty As New StringValuePropertyInfo()
        With AuthorDisclosureAnswerTextProperty
            .Name = "AuthorDisclosureAnswerText"
            .ColumnName = "AUTHOR_DISCLOSURE_ANSWER_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Author Disclosure Answer Text"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "varchar"
        End With
        PropertyInfo.Add(AuthorDisclosureAnswerTextProperty)

        ' Optional answer date; AnswerConsolidatedValue below covers text, date and subcode
        ' answers.
        Dim AuthorDisclosureAnswerDateProperty As New DateValuePropertyInfo()
        With AuthorDisclosureAnswerDateProperty
            .Name = "AuthorDisclosureAnswerDate"
            .ColumnName = "AUTHOR_DISCLOSURE_ANSWER_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Author Disclosure Answer Date"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        PropertyInfo.Add(AuthorDisclosureAnswerDateProperty)

        ' Required code checked against the DISCLOSURE_RELATIONSHIP type of the ABS subsystem;
        ' both lookup parameters are built with False as their third argument.
        Dim DisclosureRelationshipCodeProperty As New CodePropertyInfo()
        With DisclosureRelationshipCodeProperty
            .Name = "DisclosureRelationshipCode"
            .ColumnName = "DISCLOSURE_RELATIONSHIP_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CODE
            .Type = GetType(AppCode)
            .Caption = "Disclosure Relationship Code"
            .Description = "This code property identifies the type of relationship between the author and the related customer.  "
            .IsRequired = True
            .AccessModifier = AccessModifiers.PUBLIC
            .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_RELATIONSHIP", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With
        PropertyInfo.Add(DisclosureRelationshipCodeProperty)

        ' Optional subcode looked up under the AUTHOR_DISCLOSURE_ANSWER type of the ABS subsystem;
        ' its Code parameter is the only one built with True, and its value matches the column
        ' name of the AuthorDisclosureCode property defined next.
        Dim AuthorDisclosureAnswerSubCodeProperty As New CodePropertyInfo()
        With AuthorDisclosureAnswerSubCodeProperty
            .Name = "AuthorDisclosureAnswerSubCode"
            .ColumnName = "AUTHOR_DISCLOSURE_ANSWER_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CODE
            .Type = GetType(AppSubcode)
            .Caption = "Author Disclosure Answer SubCode"
            .Description = ""
            .AccessModifier = AccessModifiers.PUBLIC
            .Parameters.Add(New CodeParameter("Type", "AUTHOR_DISCLOSURE_ANSWER", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            .Parameters.Add(New CodeParameter("Code", "AUTHOR_DISCLOSURE_CODE", True))
        End With
        PropertyInfo.Add(AuthorDisclosureAnswerSubCodeProperty)

        ' Uses the same AUTHOR_DISCLOSURE_ANSWER type and ABS subsystem as the subcode above, with
        ' its parameters added in the opposite order, and is the only property given a
        ' DatabaseFillPriority, set to ModerateLow.
        Dim AuthorDisclosureCodeProperty As New CodePropertyInfo()
        With AuthorDisclosureCodeProperty
            .Name = "AuthorDisclosureCode"
            .ColumnName = "AUTHOR_DISCLOSURE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CODE
            .Type = GetType(AppCode)
            .Caption = "Author Disclosure Code"
            .Description = "This property is used to save the Code of the Answer Subcode"
            .DatabaseFillPriority = DatabasePropertyLoadPriority.ModerateLow
            .AccessModifier = AccessModifiers.PUBLIC
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            .Parameters.Add(New CodeParameter("Type", "AUTHOR_DISCLOSURE_ANSWER", False))
        End With
        PropertyInfo.Add(AuthorDisclosureCodeProperty)

        ' An association, not a column: it has no ColumnName and links at most one author row,
        ' with MinOccurs 0 and MaxOccurs 1, by matching AbstractSubmissionAuthorId on both sides;
        ' ValuePropogationFlags.None is passed for the pair.
        Dim AbstractSubmissionAuthorInfoProperty As New ListPropertyInfo()
        With AbstractSubmissionAuthorInfoProperty
            .Name = "AbstractSubmissionAuthorInfo"
            .Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor)
            .PropertyType = PropertyTypeEnum.ASSOCIATIVE_ASSOCIATION
            .Caption = ""
            .Description = "This list property displays information about the submission authors."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("AbstractSubmissionAuthorId", "AbstractSubmissionAuthorId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_ONE
            .AccessModifier = AccessModifiers.PUBLIC
        End With
        PropertyInfo.Add(AbstractSubmissionAuthorInfoProperty)

        ' Optional one-to-one link to the customer disclosure with the same CustomerDisclosureId;
        ' when that id is unset, there is no row to match.
        Dim CustomerDisclosureInfoProperty As New ListPropertyInfo()
        With CustomerDisclosureInfoProperty
            .Name = "CustomerDisclosureInfo"
            .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDisclosure)
            .PropertyType = PropertyTypeEnum.ASSOCIATIVE_ASSOCIATION
            .Caption = ""
            .Description = "This list property displays information about the author disclosures."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDisclosures)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("CustomerDisclosureId", "CustomerDisclosureId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_ONE
            .AccessModifier = AccessModifiers.PUBLIC
        End With
        PropertyInfo.Add(CustomerDisclosureInfoProperty)

        ' Joins on two pairs, so a customer matches only when both RelatedMasterCustomerId equals
        ' MasterCustomerId and RelatedSubCustomerId equals SubCustomerId.
        Dim RelatedCustomerInfoProperty As New ListPropertyInfo()
        With RelatedCustomerInfoProperty
            .Name = "RelatedCustomerInfo"
            .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.ASSOCIATIVE_ASSOCIATION
            .Caption = ""
            .Description = "This list property displays information about any related customers in the disclosure."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("RelatedMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("RelatedSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_ONE
            .AccessModifier = AccessModifiers.PUBLIC
        End With
        PropertyInfo.Add(RelatedCustomerInfoProperty)

        ' Optional one-to-one link to the control row sharing
        ' AbstractCallSubmissionTypeAuthorDisclosureControlId, the required id declared above.
        Dim AbstractCallSubmissionTypeAuthorDisclosureControlInfoProperty As New ListPropertyInfo()
        With AbstractCallSubmissionTypeAuthorDisclosureControlInfoProperty
            .Name = "AbstractCallSubmissionTypeAuthorDisclosureControlInfo"
            .Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
            .PropertyType = PropertyTypeEnum.ASSOCIATIVE_ASSOCIATION
            .Caption = ""
            .Description = "This list property displays the different controls for the disclosure questions."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControls)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeAuthorDisclosureControlId", "AbstractCallSubmissionTypeAuthorDisclosureControlId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_ONE
            .AccessModifier = AccessModifiers.PUBLIC
        End With
        PropertyInfo.Add(AbstractCallSubmissionTypeAuthorDisclosureControlInfoProperty)

        ' Declared as a DATA property but, unlike every other DATA property here, it has no
        ' ColumnName and no TypeRef.
        Dim AnswerConsolidatedValueProperty As New StringValuePropertyInfo()
        With AnswerConsolidatedValueProperty
            .Name = "AnswerConsolidatedValue"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Answer Consolidated Value"
            .Description = "This property returns the answer for all answer types (date, subcode, text etc)"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC
        End With
        PropertyInfo.Add(AnswerConsolidatedValueProperty)

        ' The schema takes effect only once added to Schemas; properties built above but not added
        ' here would not be part of it.
        Schemas.Add(PropertyInfo)
    End Sub

#End Region

#Region " Schema List information "
    ''' <summary>
    ''' Shared, so it works without an instance: it resolves the item type from its interface and
    ''' asks that type for its descriptors.
    ''' </summary>
    Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim mi As System.Reflection.MethodInfo

        Dim t As Type = Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure))

        ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of
        ' the item type be found as well.
        mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' When the item type has no such method, standard component-model reflection over the
            ' type's properties is used instead.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' The method is invoked with no instance and no arguments, and DirectCast raises an
            ' InvalidCastException if the result is not a PropertyDescriptorCollection.
            Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region


End Class

End Namespace
