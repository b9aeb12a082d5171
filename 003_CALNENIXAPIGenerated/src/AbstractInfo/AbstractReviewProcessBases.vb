' Defines a typed, data-bindable collection of abstract review process base records on top of
' BusinessObjectCollection. InitializeClass resolves the concrete list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema reads the list interface stored
' there, builds a Schema that maps each property to a column of ABS_REVIEW_PROCESS_BASE, adds a
' child collection of email records and a unique constraint, and registers the schema in Schemas.
' The typed members shadow their base counterparts and cast between IBusinessObject and the item
' interface, while Fill by id loads through the base Fill after replacing the filter.
' PropertyDescriptors describes the item type's properties for binding by reflecting on that
' resolved type.
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API.CORE
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace AbstractInfo
<Serializable()> _
<Description("A collection of Abstract Review Process Base objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class AbstractReviewProcessBases
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases

#Region "Initialization"

    ''' <summary>
    ''' Every constructor only forwards its arguments to BusinessObjectCollection; the class keeps
    ''' no state beyond the fields that InitializeClass and InitializeSchema fill in.
    ''' </summary>
    Public Sub New()

        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' A name given here is kept if it is still non-empty when InitializeClass runs, because that
    ''' method only replaces an empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)
    End Sub


    ''' <summary>
    ''' Deserialization constructor in the standard SerializationInfo and StreamingContext shape
    ''' that the Serializable attribute calls for; it hands both straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity and type metadata the base collection works from. Interfaces are turned
    ''' into concrete API types at run time, so the concrete classes are never named in this file.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name falls back to the type's own name, so a caller-supplied name
        ' survives.
        If Me.Name.Length = 0 Then Me.Name = "AbstractReviewProcessBases"

        Me.CALNENIXNamespace = NamespaceEnum.AbstractInfo
        ' InitializeSchema uses this interface's FullName as the schema name, so it must be set
        ' before the schema is built.
        Me._ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases)
        ' The list type and item type are whatever App maps these interfaces to. Changing the
        ' interfaces here changes which concrete classes the base creates and casts.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Loading Methods"

    ''' <summary>
    ''' Shadows the base indexer so callers get the item interface. An index below 0 or at or past
    ''' the count returns Nothing instead of throwing. For example, with 3 items, index 2 returns
    ''' the last item and index 3 returns Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The cast succeeds only if the stored object implements the item interface, which
                ' holds for objects built from the _ItemType resolved in InitializeClass.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the records for one AbstractReviewProcessBaseId by turning it into a filter entry and
    ''' then running the parameterless Fill inherited from the base.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractReviewProcessBaseId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases.Fill
        ' Reset comes first so criteria left from an earlier fill do not combine with the new id
        ' and narrow or change the result.
        Me.Filter.Reset()
        Me.Filter.Add("AbstractReviewProcessBaseId", AbstractReviewProcessBaseId)
        Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1 read after the base add, which is the position of the last
    ''' item. For example, adding to a collection of 2 returns 2. The item must also implement
    ''' IBusinessObject, or the cast throws InvalidCastException.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Delegates creation and insertion to the base AddNew and only narrows the result to the item
    ''' interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag itself
    ''' before returning it as the item interface.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases.CreateNew
        Dim obj As IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase)
    End Function

    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase) Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases.Remove

        ' The item is cast to IBusinessObject so the base Remove matches it among its stored
        ' objects.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the one Schema for this collection. Each property info ties a property name to a
    ''' column, a .NET type, a PropertyTypeEnum kind, and validation metadata such as required,
    ''' read-only, length, range and capitalization.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oPropInfo As ListPropertyInfo
        Dim oSchema As ISchema

        oSchema = New Schema
        ' Depends on _ListInterface having been set by InitializeClass; a Nothing interface here
        ' would fail on FullName.
        oSchema.Name = Me._ListInterface.FullName
		oSchema.ItemCaption = "Abstract Review Process Base"
		oSchema.TableName = "ABS_REVIEW_PROCESS_BASE"
		' The schema maps onto a table rather than another database object kind.
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

'abstract_info.abs_review_process_base.abs_review_process_base_id (Type : numeric_id)
		Dim oAbstractReviewProcessBaseIdPropInfo As LongValuePropertyInfo
		' Primary key at KeyPosition 1. It is auto-numbered with the number generated upfront,
		' required, and read-only on update, so an id cannot change after insert. Its range of 0
		' to 999999999999 (twelve digits) fits easily in Int64.
		oAbstractReviewProcessBaseIdPropInfo = New LongValuePropertyInfo()
		With oAbstractReviewProcessBaseIdPropInfo
			.Name = "AbstractReviewProcessBaseId"
		.ColumnName = "ABS_REVIEW_PROCESS_BASE_ID"
			.Type = GetType(System.Int64)
		.PropertyType = PropertyTypeEnum.DatabaseField
		.Caption = "Abstract Review Process Base Id"
		.Description = "Abstract Review Process Base Id"
			.IsValueType = True
		.IsAutoNumbered = True
		.IsNumberGeneratedUpfront = True
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		.KeyPosition = 1
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(oAbstractReviewProcessBaseIdPropInfo)

'Property:	OrganizationId	Type:	ORG
		Dim oOrganizationIdPropInfo As StringValuePropertyInfo
		' Required yet read-only on both insert and update, so normal property writes cannot
		' supply it. It is at most 8 characters and upper-cased, and it also takes part in the
		' unique constraint and is passed down to child email records.
		oOrganizationIdPropInfo = New StringValuePropertyInfo()
		With oOrganizationIdPropInfo
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True
			.IsRequired = True
		.IsReadOnly.OnInsert = True
		.IsReadOnly.OnUpdate = True
		.MaxLength = 8
		.Capitalization = CapitalizationRuleEnum.UPPER_CASE
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "ORG"
		End With
		oSchema.Add(oOrganizationIdPropInfo)

'Property:	OrganizationUnitId	Type:	ORG
		Dim oOrganizationUnitIdPropInfo As StringValuePropertyInfo
		' Organization unit id follows the same rules as OrganizationId: required, read-only on
		' insert and update, 8 upper-case characters, part of the unique constraint, and
		' propagated to children.
		oOrganizationUnitIdPropInfo = New StringValuePropertyInfo()
		With oOrganizationUnitIdPropInfo
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.IsRequired = True
		.IsReadOnly.OnInsert = True
		.IsReadOnly.OnUpdate = True
		.MaxLength = 8
		.Capitalization = CapitalizationRuleEnum.UPPER_CASE
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "ORG"
		End With
		oSchema.Add(oOrganizationUnitIdPropInfo)

'abstract_info.abs_review_process_base.review_process_seq (Type : sort_order)
		Dim oReviewProcessSequencePropInfo As IntegerValuePropertyInfo
		' An Int32 from 0 to 999. Together with organization, unit and ReviewTypeCode, it forms
		' the unique constraint, so within one organization unit and review type, each sequence
		' number can be used once.
		oReviewProcessSequencePropInfo = New IntegerValuePropertyInfo()
		With oReviewProcessSequencePropInfo
			.Name = "ReviewProcessSequence"
			.ColumnName = "REVIEW_PROCESS_SEQ"
			.Type = GetType(System.Int32)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Review Process Sequence"
			.Description = "Review Process Sequence"
			.IsValueType = True
			.IsRequired = True
		.MinValue = 0
		.MaxValue = 999
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "SORT_ORDER"
		End With
		oSchema.Add(oReviewProcessSequencePropInfo)

'Property:	RequiresStaffActionFlag	Type:	YES_NO
		Dim oRequiresStaffActionFlagPropInfo As BooleanValuePropertyInfo
		' Each YES_NO flag in this schema is a non-required Boolean that defaults to False, so a
		' new record starts with every such flag off unless set.
		oRequiresStaffActionFlagPropInfo = New BooleanValuePropertyInfo()
		With oRequiresStaffActionFlagPropInfo
			.Name = "RequiresStaffActionFlag"
			.ColumnName = "REQUIRES_STAFF_ACTION_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Requires Staff Action Flag"
			.Description = "Requires Staff Action Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oRequiresStaffActionFlagPropInfo)

'Property:	RequiresMinimumReviewersInvitedFlag	Type:	YES_NO
		Dim oRequiresMinimumReviewersInvitedFlagPropInfo As BooleanValuePropertyInfo
		oRequiresMinimumReviewersInvitedFlagPropInfo = New BooleanValuePropertyInfo()
		With oRequiresMinimumReviewersInvitedFlagPropInfo
			.Name = "RequiresMinimumReviewersInvitedFlag"
			.ColumnName = "REQUIRES_MIN_REVIEWERS_INVITED_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Requires Minimum Reviewers Invited Flag"
			.Description = "Requires Minimum Reviewers Invited Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oRequiresMinimumReviewersInvitedFlagPropInfo)

'Property:	NotifyAuthorFlag	Type:	YES_NO
		Dim oNotifyAuthorFlagPropInfo As BooleanValuePropertyInfo
		oNotifyAuthorFlagPropInfo = New BooleanValuePropertyInfo()
		With oNotifyAuthorFlagPropInfo
			.Name = "NotifyAuthorFlag"
			.ColumnName = "NOTIFY_AUTHOR_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Notify Author Flag"
			.Description = "Notify Author Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oNotifyAuthorFlagPropInfo)

'Property:	AuthorNotificationServiceNotificationId	Type:	NUMERIC_ID
		Dim oAuthorNotificationServiceNotificationIdPropInfo As LongValuePropertyInfo
		' Optional Int64 in the NUMERIC_ID range that is read-only on both insert and update, so
		' the ordinary insert and update paths never write it.
		oAuthorNotificationServiceNotificationIdPropInfo = New LongValuePropertyInfo()
		With oAuthorNotificationServiceNotificationIdPropInfo
			.Name = "AuthorNotificationServiceNotificationId"
			.ColumnName = "AUTHOR_NTS_NOTIFICATION_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Author Notification Service Notification Id"
			.Description = "Author Notification Service Notification Id"
			.IsValueType = True
		.IsReadOnly.OnInsert = True
		.IsReadOnly.OnUpdate = True
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(oAuthorNotificationServiceNotificationIdPropInfo)

'Property:	NotifyReviewerFlag	Type:	YES_NO
		Dim oNotifyReviewerFlagPropInfo As BooleanValuePropertyInfo
		oNotifyReviewerFlagPropInfo = New BooleanValuePropertyInfo()
		With oNotifyReviewerFlagPropInfo
			.Name = "NotifyReviewerFlag"
			.ColumnName = "NOTIFY_REVIEWER_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Notify Reviewer Flag"
			.Description = "Notify Reviewer Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oNotifyReviewerFlagPropInfo)

'Property:	NotifyStaffFlag	Type:	YES_NO
		Dim oNotifyStaffFlagPropInfo As BooleanValuePropertyInfo
		oNotifyStaffFlagPropInfo = New BooleanValuePropertyInfo()
		With oNotifyStaffFlagPropInfo
			.Name = "NotifyStaffFlag"
			.ColumnName = "NOTIFY_STAFF_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Notify Staff Flag"
			.Description = "Notify Staff Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oNotifyStaffFlagPropInfo)

'Property:	CreateAuthorCustomerActivityFlag	Type:	YES_NO
		Dim oCreateAuthorCustomerActivityFlagPropInfo As BooleanValuePropertyInfo
		oCreateAuthorCustomerActivityFlagPropInfo = New BooleanValuePropertyInfo()
		With oCreateAuthorCustomerActivityFlagPropInfo
			.Name = "CreateAuthorCustomerActivityFlag"
			.ColumnName = "CREATE_AUTHOR_CUS_ACTIVITY_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Create Author Customer Activity Flag"
			.Description = "Create Author Customer Activity Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oCreateAuthorCustomerActivityFlagPropInfo)

'abstract_info.abs_review_process_base.event_caption_text (Type : comments_medium)
		Dim oEventCaptionTextPropInfo As StringValuePropertyInfo
		' Free text capped at 255 characters; EventExplanationText below allows up to 2000.
		oEventCaptionTextPropInfo = New StringValuePropertyInfo()
		With oEventCaptionTextPropInfo
			.Name = "EventCaptionText"
			.ColumnName = "EVENT_CAPTION_TEXT"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Event Caption Text"
			.Description = "Event Caption Text"
			.IsValueType = True
		.MaxLength = 255
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "COMMENTS_MEDIUM"
		End With
		oSchema.Add(oEventCaptionTextPropInfo)

'abstract_info.abs_review_process_base.event_explanation_text (Type : comments_long)
		Dim oEventExplanationTextPropInfo As StringValuePropertyInfo
		oEventExplanationTextPropInfo = New StringValuePropertyInfo()
		With oEventExplanationTextPropInfo
			.Name = "EventExplanationText"
			.ColumnName = "EVENT_EXPLANATION_TEXT"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Event Explanation Text"
			.Description = "Event Explanation Text"
			.IsValueType = True
		.MaxLength = 2000
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "COMMENTS_LONG"
		End With
		oSchema.Add(oEventExplanationTextPropInfo)

'abstract_info.abs_review_process_base.comments (Type : comments_medium)
		Dim oCommentsPropInfo As StringValuePropertyInfo
		' Comments share the 255-character COMMENTS_MEDIUM limit with EventCaptionText.
		oCommentsPropInfo = New StringValuePropertyInfo()
		With oCommentsPropInfo
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Comments"
			.Description = "Comments"
			.IsValueType = True
		.MaxLength = 255
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "COMMENTS_MEDIUM"
		End With
		oSchema.Add(oCommentsPropInfo)

'Property:	FinalistFlag	Type:	YES_NO
		Dim oFinalistFlagPropInfo As BooleanValuePropertyInfo
		oFinalistFlagPropInfo = New BooleanValuePropertyInfo()
		With oFinalistFlagPropInfo
			.Name = "FinalistFlag"
			.ColumnName = "FINALIST_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Finalist Flag"
			.Description = "Finalist Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oFinalistFlagPropInfo)

'Property:	AcceptedFlag	Type:	YES_NO
		Dim oAcceptedFlagPropInfo As BooleanValuePropertyInfo
		oAcceptedFlagPropInfo = New BooleanValuePropertyInfo()
		With oAcceptedFlagPropInfo
			.Name = "AcceptedFlag"
			.ColumnName = "ACCEPTED_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Accepted Flag"
			.Description = "Accepted Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oAcceptedFlagPropInfo)

'Property:	FinalReviewCompletedFlag	Type:	YES_NO
		Dim oFinalReviewCompletedFlagPropInfo As BooleanValuePropertyInfo
		oFinalReviewCompletedFlagPropInfo = New BooleanValuePropertyInfo()
		With oFinalReviewCompletedFlagPropInfo
			.Name = "FinalReviewCompletedFlag"
			.ColumnName = "FINAL_REVIEW_COMPLETED_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Final Review Completed Flag"
			.Description = "Final Review Completed Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oFinalReviewCompletedFlagPropInfo)

'Property:	FinalDecisionFlag	Type:	YES_NO
		Dim oFinalDecisionFlagPropInfo As BooleanValuePropertyInfo
		oFinalDecisionFlagPropInfo = New BooleanValuePropertyInfo()
		With oFinalDecisionFlagPropInfo
			.Name = "FinalDecisionFlag"
			.ColumnName = "FINAL_DECISION_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Final Decision Flag"
			.Description = "Final Decision Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oFinalDecisionFlagPropInfo)

'abstract_info.abs_review_process_base.adddate (Type : datetime)
		Dim oAddedOnPropInfo As DateValuePropertyInfo
		' Audit columns: AddedOn and AddedBy are required, while ChangedOn and ChangedBy are
		' optional, so a record that was never changed can leave them empty.
		oAddedOnPropInfo = New DateValuePropertyInfo()
		With oAddedOnPropInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "datetime"
		End With
		oSchema.Add(oAddedOnPropInfo)

'abstract_info.abs_review_process_base.addoper (Type : user_id)
		Dim oAddedByPropInfo As StringValuePropertyInfo
		' The user id is limited to 20 characters and upper-cased, the same rule ChangedBy uses.
		oAddedByPropInfo = New StringValuePropertyInfo()
		With oAddedByPropInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
		.MaxLength = 20
		.Capitalization = CapitalizationRuleEnum.UPPER_CASE
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "USER_ID"
		End With
		oSchema.Add(oAddedByPropInfo)

'abstract_info.abs_review_process_base.moddate (Type : datetime)
		Dim oChangedOnPropInfo As DateValuePropertyInfo
		oChangedOnPropInfo = New DateValuePropertyInfo()
		With oChangedOnPropInfo
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "datetime"
		End With
		oSchema.Add(oChangedOnPropInfo)

'abstract_info.abs_review_process_base.modoper (Type : user_id)
		Dim oChangedByPropInfo As StringValuePropertyInfo
		oChangedByPropInfo = New StringValuePropertyInfo()
		With oChangedByPropInfo
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
		.MaxLength = 20
		.Capitalization = CapitalizationRuleEnum.UPPER_CASE
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "USER_ID"
		End With
		oSchema.Add(oChangedByPropInfo)

'abstract_info.abs_review_process_base.concurrency_id (Type : concurrency_id)
		Dim oConcurrencyIdPropInfo As LongValuePropertyInfo
		' Required Int64 that starts at 0 and stays within 0 to 999999999999.
		oConcurrencyIdPropInfo = New LongValuePropertyInfo()
		With oConcurrencyIdPropInfo
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
		.DefaultValue = 0
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(oConcurrencyIdPropInfo)

'Property:	AuthorNotificationEmailBody	Type:	varchar
		Dim oAuthorNotificationEmailBodyPropInfo As StringValuePropertyInfo
		' The longest text column in this schema, capped at 4000 characters.
		oAuthorNotificationEmailBodyPropInfo = New StringValuePropertyInfo()
		With oAuthorNotificationEmailBodyPropInfo
			.Name = "AuthorNotificationEmailBody"
			.ColumnName = "AUTHOR_NOTIFICATION_EMAIL_BODY"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Author Notification Email Body"
			.Description = "Author Notification Email Body"
			.IsValueType = True
		.MaxLength = 4000
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "varchar"
		End With
		oSchema.Add(oAuthorNotificationEmailBodyPropInfo)

'Property:	RequiresMinimumReviewersAcceptedFlag	Type:	YES_NO
		Dim oRequiresMinimumReviewersAcceptedFlagPropInfo As BooleanValuePropertyInfo
		oRequiresMinimumReviewersAcceptedFlagPropInfo = New BooleanValuePropertyInfo()
		With oRequiresMinimumReviewersAcceptedFlagPropInfo
			.Name = "RequiresMinimumReviewersAcceptedFlag"
			.ColumnName = "REQUIRES_MIN_REVIEWERS_ACCEPTED_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Requires Minimum Reviewers Accepted Flag"
			.Description = "Requires Minimum Reviewers Accepted Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oRequiresMinimumReviewersAcceptedFlagPropInfo)

'Property:	RequiresMinimumReviewsCompletedFlag	Type:	YES_NO
		Dim oRequiresMinimumReviewsCompletedFlagPropInfo As BooleanValuePropertyInfo
		oRequiresMinimumReviewsCompletedFlagPropInfo = New BooleanValuePropertyInfo()
		With oRequiresMinimumReviewsCompletedFlagPropInfo
			.Name = "RequiresMinimumReviewsCompletedFlag"
			.ColumnName = "REQUIRES_MIN_REVIEWS_COMPLETED_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Requires Minimum Reviews Completed Flag"
			.Description = "Requires Minimum Reviews Completed Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oRequiresMinimumReviewsCompletedFlagPropInfo)

'Property:	AuthorCanEditFlag	Type:	YES_NO
		Dim oAuthorCanEditFlagPropInfo As BooleanValuePropertyInfo
		oAuthorCanEditFlagPropInfo = New BooleanValuePropertyInfo()
		With oAuthorCanEditFlagPropInfo
			.Name = "AuthorCanEditFlag"
			.ColumnName = "AUTHOR_CAN_EDIT_FLAG"
			.Type = GetType(System.Boolean)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Author Can Edit Flag"
			.Description = "Author Can Edit Flag"
			.IsValueType = True
		.DefaultValue = False
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.TypeRef = "YES_NO"
		End With
		oSchema.Add(oAuthorCanEditFlagPropInfo)

'abstract_info.abs_review_process_base.review_type_code (Type : REVIEW_TYPE)
		Dim oReviewTypeCodePropInfo As CodePropertyInfo
		' Code properties are stored as AppCode values of kind DatabaseCodeField. The Type and
		' Subsystem parameters name the code list the value belongs to, here REVIEW_TYPE in
		' subsystem ABS. This code is also part of the unique constraint.
		oReviewTypeCodePropInfo = New CodePropertyInfo()
		With oReviewTypeCodePropInfo
			.Name = "ReviewTypeCode"
			.ColumnName = "REVIEW_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Review Type Code"
			.Description = "Review Type Code"
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "REVIEW_TYPE", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oReviewTypeCodePropInfo)

'abstract_info.abs_review_process_base.staff_review_stage_code (Type : STAFF_REVIEW_STAGE)
		Dim oStaffReviewStageCodePropInfo As CodePropertyInfo
		' Required, like the other stage and requirement codes before the three resulting-status
		' codes.
		oStaffReviewStageCodePropInfo = New CodePropertyInfo()
		With oStaffReviewStageCodePropInfo
			.Name = "StaffReviewStageCode"
			.ColumnName = "STAFF_REVIEW_STAGE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Staff Review Stage Code"
			.Description = "Staff Review Stage Code"
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "STAFF_REVIEW_STAGE", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oStaffReviewStageCodePropInfo)

'abstract_info.abs_review_process_base.finalist_stage_code (Type : FINALIST_STAGE)
		Dim oFinalistStageCodePropInfo As CodePropertyInfo
		oFinalistStageCodePropInfo = New CodePropertyInfo()
		With oFinalistStageCodePropInfo
			.Name = "FinalistStageCode"
			.ColumnName = "FINALIST_STAGE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Finalist Stage Code"
			.Description = "Finalist Stage Code"
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "FINALIST_STAGE", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oFinalistStageCodePropInfo)

'abstract_info.abs_review_process_base.req_multiple_reviewers_code (Type : REQ_MULTIPLE_REVIEWERS)
		Dim oRequiresMultipleReviewersCodePropInfo As CodePropertyInfo
		oRequiresMultipleReviewersCodePropInfo = New CodePropertyInfo()
		With oRequiresMultipleReviewersCodePropInfo
			.Name = "RequiresMultipleReviewersCode"
			.ColumnName = "REQ_MULTIPLE_REVIEWERS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Requires Multiple Reviewers Code"
			.Description = "Requires Multiple Reviewers Code"
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "REQ_MULTIPLE_REVIEWERS", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oRequiresMultipleReviewersCodePropInfo)

'abstract_info.abs_review_process_base.req_separate_lead_review_code (Type : REQ_SEPARATE_LEAD_REVIEW)
		Dim oRequiresSeparateLeadReviewCodePropInfo As CodePropertyInfo
		oRequiresSeparateLeadReviewCodePropInfo = New CodePropertyInfo()
		With oRequiresSeparateLeadReviewCodePropInfo
			.Name = "RequiresSeparateLeadReviewCode"
			.ColumnName = "REQ_SEPARATE_LEAD_REVIEW_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Requires Separate Lead Review Code"
			.Description = "Requires Separate Lead Review Code"
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "REQ_SEPARATE_LEAD_REVIEW", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oRequiresSeparateLeadReviewCodePropInfo)

'abstract_info.abs_review_process_base.review_process_event_code (Type : REVIEW_PROCESS_EVENT)
		Dim oReviewProcessEventCodePropInfo As CodePropertyInfo
		' ReviewProcessEventCode is the last required code property; the three resulting-status
		' codes after it have no IsRequired setting, so they may be left empty.
		oReviewProcessEventCodePropInfo = New CodePropertyInfo()
		With oReviewProcessEventCodePropInfo
			.Name = "ReviewProcessEventCode"
			.ColumnName = "REVIEW_PROCESS_EVENT_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Review Process Event Code"
			.Description = "Review Process Event Code"
			.IsRequired = True
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "REVIEW_PROCESS_EVENT", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oReviewProcessEventCodePropInfo)

'abstract_info.abs_review_process_base.resulting_external_status_code (Type : EXTERNAL_STATUS)
		Dim oResultingExternalStatusCodePropInfo As CodePropertyInfo
		' Optional: unlike the code properties above, this one does not set IsRequired.
		oResultingExternalStatusCodePropInfo = New CodePropertyInfo()
		With oResultingExternalStatusCodePropInfo
			.Name = "ResultingExternalStatusCode"
			.ColumnName = "RESULTING_EXTERNAL_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Resulting External Status Code"
			.Description = "Resulting External Status Code"
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oResultingExternalStatusCodePropInfo)

'abstract_info.abs_review_process_base.resulting_internal_status_code (Type : INTERNAL_STATUS)
		Dim oResultingInternalStatusCodePropInfo As CodePropertyInfo
		oResultingInternalStatusCodePropInfo = New CodePropertyInfo()
		With oResultingInternalStatusCodePropInfo
			.Name = "ResultingInternalStatusCode"
			.ColumnName = "RESULTING_INTERNAL_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Resulting Internal Status Code"
			.Description = "Resulting Internal Status Code"
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Type", "INTERNAL_STATUS", False))
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		End With
		oSchema.Add(oResultingInternalStatusCodePropInfo)

'abstract_info.abs_review_process_base.resulting_assignment_status_code (Type : ASSIGNMENT_STATUS)
		Dim oResultingAssignmentStatusCodePropInfo As CodePropertyInfo
		' Optional as well, with the same two parameters as the other code properties but added
		' with Subsystem first.
		oResultingAssignmentStatusCodePropInfo = New CodePropertyInfo()
		With oResultingAssignmentStatusCodePropInfo
			.Name = "ResultingAssignmentStatusCode"
			.ColumnName = "RESULTING_ASSIGNMENT_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.DatabaseCodeField
			.Type = GetType(AppCode)
			.Caption = "Resulting Assignment Status Code"
			.Description = "Resulting Assignment Status Code"
		.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		.Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
		.Parameters.Add(New CodeParameter("Type", "ASSIGNMENT_STATUS", False))
		End With
		oSchema.Add(oResultingAssignmentStatusCodePropInfo)

'Children
		oPropInfo = New ListPropertyInfo
		With oPropInfo
			.Name = "AbstractReviewProcessEmailBases"
			.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases)
			.PropertyType = PropertyTypeEnum.CollectionReference
			.Caption = ""
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
		' Each RelationshipPair maps a parent property to the child property of the same name with
		' FromParent propagation. This is how children receive the parent's id, organization and
		' organization unit; removing a pair leaves that child value unset by the parent.
		.Relationship.Add(New RelationshipPair("AbstractReviewProcessBaseId", "AbstractReviewProcessBaseId", True, ValuePropogationFlags.FromParent))
		.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParent))
		.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParent))
			.Relationship.RelationshipType = RelationshipTypeEnum.PARENT_CHILD
			.AccessModifier = AccessModifiers.PUBLIC_PROPERTY
		End With
		oSchema.Add(oPropInfo)
		
        ' An empty PropertyInfoList is added and then fetched back by the last index so the
        ' properties can be appended to the entry now stored in the schema.
        oSchema.UniqueConstraints.Add(New PropertyInfoList)
        Dim constraint As IPropertyInfoList = oSchema.UniqueConstraints(oSchema.UniqueConstraints.Count - 1)
		' Lookups by name find the property infos added earlier, so these lines must stay after
		' those Adds. For example, two rows with the same organization, unit, review type and
		' sequence 1 clash, but sequences 1 and 2 do not.
		constraint.Add(oSchema("OrganizationId"))
		constraint.Add(oSchema("OrganizationUnitId"))
		constraint.Add(oSchema("ReviewTypeCode"))
		constraint.Add(oSchema("ReviewProcessSequence"))

		' Registration comes last, after every property, the child relationship and the constraint
		' are in place.
		Schemas.Add(oSchema)
    End Sub
#End Region

    ''' <summary>
    ''' Looks for a public static PropertyDescriptors method on the resolved item type, searching
    ''' inherited static members too through FlattenHierarchy. If one exists, it is called with no
    ''' instance and no arguments; otherwise the descriptors come from TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim descriptorsMethod As System.Reflection.MethodInfo
        Dim apiType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase))
        descriptorsMethod = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If descriptorsMethod Is Nothing Then
            ' Fallback when the item type offers no such method: the standard component-model
            ' property list of the type.
            Return TypeDescriptor.GetProperties(apiType)
        End If
        Return CType(descriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

End Class
End Namespace
