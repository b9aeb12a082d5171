' Declares the collection type for review process steps and the schema that describes one step.
' The four constructors pass their arguments straight to BusinessObjectCollection. InitializeClass
' fixes the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema names its schema after _ListInterface, so it relies
' on InitializeClass having set that field first. The schema holds stored columns added through
' the AddValue and AddCode helpers, then three list links: a child list of emails that takes its
' key and organization from the step, and single-record lookups to the base review process and to
' the owning submission type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo
  ''' <summary>
  ''' The review process steps of a call submission type, one row of ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS each.
  ''' </summary>
  <Serializable()> _
  Public Class AbstractCallSubmissionTypeReviewProcessList
    Inherits BusinessObjectCollection
    Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList

    ''' <summary>
    ''' The constructors set no field themselves. Whatever state a new list has comes from the base
    ''' class and the two overrides below.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The organization and unit IDs go to the base unchanged. They are the same pair the schema
    ''' declares as required eight-character columns.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' If the base stores this Name, InitializeClass keeps it, because it only assigns the default
    ''' class name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable attribute. It rebuilds the list entirely
    ''' through the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The interface is set before each concrete type, because App.GetAPITypeForInterface resolves
    ''' the type from the interface just stored. The list pair comes first, then the item pair.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Length is read without a check for Nothing, so Name must already hold a string here. An
      ' empty string falls back to the class name.
      If Me.Name.Length = 0 Then Me.Name = "AbstractCallSubmissionTypeReviewProcessList"
      Me.CALNENIXNamespace = NamespaceEnum.AbstractInfo
      Me._ListInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList)
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Builds a single schema and registers it in Schemas only after every property and link has
    ''' been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema
      ' The schema is keyed by the list interface's full name, which InitializeClass must have
      ' assigned beforehand.
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Abstract Call Submission Type Review Process"
      oSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      ' The step's own ID is the only key, at position 1. It is numbered before the row is saved,
      ' which gives the email child list a value to copy from the parent.
      With AddValue(oSchema, New LongValuePropertyInfo, "AbstractCallSubmissionTypeReviewProcessId", "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS_ID", GetType(Long))
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
      End With
      ' Optional link value. The AbstractReviewProcessBaseInfo lookup below matches on it alone.
      AddValue(oSchema, New LongValuePropertyInfo, "AbstractReviewProcessBaseId", "ABS_REVIEW_PROCESS_BASE_ID", GetType(Long))
      ' Organization and unit are required and limited to eight characters each. Both are also
      ' copied into each email child row through FromParent.
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "OrganizationId", "ORG_ID", GetType(String)), StringValuePropertyInfo)
        .IsRequired = True
        .MaxLength = 8
      End With
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "OrganizationUnitId", "ORG_UNIT_ID", GetType(String)), StringValuePropertyInfo)
        .IsRequired = True
        .MaxLength = 8
      End With
      ' Call code and submission type code allow 24 characters each. With organization and unit
      ' they form the four-part match to the owning submission type.
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "AbstractCallCode", "ABS_CALL_CODE", GetType(String)), StringValuePropertyInfo)
        .IsRequired = True
        .MaxLength = 24
      End With
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "SubmissionTypeCode", "SUBMISSION_TYPE_CODE", GetType(String)), StringValuePropertyInfo)
        .IsRequired = True
        .MaxLength = 24
      End With
      ' Integer sequence with no required flag and no default set here.
      AddValue(oSchema, New IntegerValuePropertyInfo, "ReviewProcessSequence", "REVIEW_PROCESS_SEQ", GetType(Integer))
      ' The event code is the only required code property. Its values come from the
      ' REVIEW_PROCESS_EVENT code type under ABS.
      With AddCode(oSchema, "ReviewProcessEventCode", "REVIEW_PROCESS_EVENT_CODE", "REVIEW_PROCESS_EVENT", "ABS")
        .IsRequired = True
      End With
      ' The three resulting status codes are optional, and each draws from its own code type under
      ' ABS.
      AddCode(oSchema, "ResultingExternalStatusCode", "RESULTING_EXTERNAL_STATUS_CODE", "EXTERNAL_STATUS", "ABS")
      AddCode(oSchema, "ResultingInternalStatusCode", "RESULTING_INTERNAL_STATUS_CODE", "INTERNAL_STATUS", "ABS")
      AddCode(oSchema, "ResultingAssignmentStatusCode", "RESULTING_ASSIGNMENT_STATUS_CODE", "ASSIGNMENT_STATUS", "ABS")
      ' Each flag from here through RequiresMinimumReviewsCompletedFlag defaults to False, so a
      ' new step has none of these switches on until one is set.
      With AddValue(oSchema, New BooleanValuePropertyInfo, "RequiresStaffActionFlag", "REQUIRES_STAFF_ACTION_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "AuthorCanEditFlag", "AUTHOR_CAN_EDIT_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "NotifyAuthorFlag", "NOTIFY_AUTHOR_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "NotifyReviewerFlag", "NOTIFY_REVIEWER_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "NotifyStaffFlag", "NOTIFY_STAFF_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "CreateAuthorCustomerActivityFlag", "CREATE_AUTHOR_CUS_ACTIVITY_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "FinalistFlag", "FINALIST_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "AcceptedFlag", "ACCEPTED_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "FinalReviewCompletedFlag", "FINAL_REVIEW_COMPLETED_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "FinalDecisionFlag", "FINAL_DECISION_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "RequiresMinimumReviewersInvitedFlag", "REQUIRES_MIN_REVIEWERS_INVITED_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "RequiresMinimumReviewersAcceptedFlag", "REQUIRES_MIN_REVIEWERS_ACCEPTED_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      With AddValue(oSchema, New BooleanValuePropertyInfo, "RequiresMinimumReviewsCompletedFlag", "REQUIRES_MIN_REVIEWS_COMPLETED_FLAG", GetType(Boolean))
        .DefaultValue = False
      End With
      AddValue(oSchema, New LongValuePropertyInfo, "AuthorNotificationServiceNotificationId", "AUTHOR_NTS_NOTIFICATION_ID", GetType(Long))
      ' The email body allows up to 4000 characters, the longest text on a step. The explanation
      ' allows 2000, and the caption and comments allow 255 each.
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "AuthorNotificationEmailBody", "AUTHOR_NOTIFICATION_EMAIL_BODY", GetType(String)), StringValuePropertyInfo)
        .MaxLength = 4000
      End With
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "EventCaptionText", "EVENT_CAPTION_TEXT", GetType(String)), StringValuePropertyInfo)
        .MaxLength = 255
      End With
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "EventExplanationText", "EVENT_EXPLANATION_TEXT", GetType(String)), StringValuePropertyInfo)
        .MaxLength = 2000
      End With
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "Comments", "COMMENTS", GetType(String)), StringValuePropertyInfo)
        .MaxLength = 255
      End With
      ' Audit fields: the two dates have no limits and the two operator names allow 20 characters.
      ' None is marked required.
      AddValue(oSchema, New DateValuePropertyInfo, "AddedOn", "ADDDATE", GetType(Date))
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "AddedBy", "ADDOPER", GetType(String)), StringValuePropertyInfo)
        .MaxLength = 20
      End With
      AddValue(oSchema, New DateValuePropertyInfo, "ChangedOn", "MODDATE", GetType(Date))
      With CType(AddValue(oSchema, New StringValuePropertyInfo, "ChangedBy", "MODOPER", GetType(String)), StringValuePropertyInfo)
        .MaxLength = 20
      End With
      ' A new row starts with ConcurrencyId 0.
      With AddValue(oSchema, New LongValuePropertyInfo, "ConcurrencyId", "CONCURRENCY_ID", GetType(Long))
        .DefaultValue = 0
      End With
      ' Child list of emails for the step. MaxOccurs is 0 here, while the single-record lookups
      ' below use 1. Each email row receives the step ID, organization and unit through
      ' FromParent.
      Dim oAbstractCallSubmissionTypeReviewProcessEmails As New ListPropertyInfo
      With oAbstractCallSubmissionTypeReviewProcessEmails
        .Name = "AbstractCallSubmissionTypeReviewProcessEmails"
        .Type = GetType(API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails)
        .PropertyType = PropertyTypeEnum.List
        .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails)
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeReviewProcessId", "AbstractCallSubmissionTypeReviewProcessId", True, ValuePropogationFlags.FromParent))
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParent))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParent))
      End With
      oSchema.Add(oAbstractCallSubmissionTypeReviewProcessEmails)
      ' Single-record lookup of the base review process by its ID. It is declared with
      ' ValuePropogationFlags.None, unlike the FromParent pairs of the email list.
      Dim oAbstractReviewProcessBaseInfo As New ListPropertyInfo
      With oAbstractReviewProcessBaseInfo
        .Name = "AbstractReviewProcessBaseInfo"
        .Type = GetType(API.AbstractInfo.IAbstractReviewProcessBase)
        .PropertyType = PropertyTypeEnum.List
        .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractReviewProcessBases)
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("AbstractReviewProcessBaseId", "AbstractReviewProcessBaseId", True, ValuePropogationFlags.None))
      End With
      oSchema.Add(oAbstractReviewProcessBaseInfo)
      ' Single-record lookup of the submission type on four matching parts, none of them
      ' propagated. Renaming any of the four properties above means updating these pair names too.
      Dim oAbstractCallSubmissionTypeInfo As New ListPropertyInfo
      With oAbstractCallSubmissionTypeInfo
        .Name = "AbstractCallSubmissionTypeInfo"
        .Type = GetType(API.AbstractInfo.IAbstractCallSubmissionType)
        .PropertyType = PropertyTypeEnum.List
        .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractCallSubmissionTypes)
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True, ValuePropogationFlags.None))
      End With
      oSchema.Add(oAbstractCallSubmissionTypeInfo)
      Schemas.Add(oSchema)
    End Sub

  End Class
End Namespace
