' Exposes the typed properties, interface methods and binding descriptors of
' AbstractCallSubmissionType, whose container type the other partial declaration returns. Stored
' values are read and written through the inherited Getter and Setter, keyed by the property's own
' name, so each key string and its entry in the PropertyDescriptors name list must stay in step.
' Code-valued properties pair an ICode form with a String companion that reads the same key and
' resolves text through the current code's List. Counters and status flags instead return Friend
' fields declared with the class state, and the interface methods at this level only throw until
' overridden.
Imports System.ComponentModel
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports System.Reflection
Namespace AbstractInfo

Partial Public Class AbstractCallSubmissionType
    Inherits BusinessObject
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType

#Region "Properties"

	'''<summary>
	''' Gets or sets OrganizationId. 
	''' </summary>
	Public Overridable Property OrganizationId As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.OrganizationId
	Get
		' Every persisted property has this shape: Getter returns an Object for the named key and
		' CType converts it. For String, a Nothing result stays Nothing, a primitive value is
		' converted to its text, and any other object type throws InvalidCastException.
		Return CType(Getter("OrganizationId"),System.String)
	End Get
	Set(Value As System.String)
		' The key passed to Setter must match the key the getter reads; if the two differed, a
		' write would land under one name while reads came from another. Any checking or change
		' tracking on write belongs to the inherited Setter, not to this accessor.
		Setter("OrganizationId", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets OrganizationUnitId. 
	''' </summary>
	Public Overridable Property OrganizationUnitId As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.OrganizationUnitId
	Get
		' OrganizationUnitId has its own key, independent of OrganizationId; the two values are
		' neither validated against each other nor required to be set in any order here.
		Return CType(Getter("OrganizationUnitId"),System.String)
	End Get
	Set(Value As System.String)
		Setter("OrganizationUnitId", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets AbstractCallCode. Abstract Call Code.
	''' </summary>
	Public Overridable Property AbstractCallCode As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallCode
	Get
		' AbstractCallCode is stored as plain text under its own key; it is separate from
		' AbstractCallInfo, the read-only related record further down, and writing this text does
		' not touch that property in this code.
		Return CType(Getter("AbstractCallCode"),System.String)
	End Get
	Set(Value As System.String)
		Setter("AbstractCallCode", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets Description. Description of a Submission Type.
	''' </summary>
	Public Overridable Property Description As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.Description
	Get
		' Description is free text with no length or emptiness check in these accessors; whatever
		' Getter returns for the key is passed back after the String conversion.
		Return CType(Getter("Description"),System.String)
	End Get
	Set(Value As System.String)
		Setter("Description", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets SubmissionTypeStartDate.
	''' </summary>
	Public Overridable Property SubmissionTypeStartDate As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.SubmissionTypeStartDate
	Get
		' When the stored value is Nothing, CType to DateTime yields DateTime.MinValue, so an
		' unset date reads as that minimum rather than raising, and it sorts before any real date.
		' A DBNull value would instead throw InvalidCastException.
		Return CType(Getter("SubmissionTypeStartDate"),System.DateTime)
	End Get
	Set(Value As System.DateTime)
		Setter("SubmissionTypeStartDate", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets SubmissionTypeEndDate.
	''' </summary>
	Public Overridable Property SubmissionTypeEndDate As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.SubmissionTypeEndDate
	Get
		' No ordering between SubmissionTypeStartDate and SubmissionTypeEndDate is enforced in
		' these accessors; an end earlier than the start is stored exactly as given.
		Return CType(Getter("SubmissionTypeEndDate"),System.DateTime)
	End Get
	Set(Value As System.DateTime)
		Setter("SubmissionTypeEndDate", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets ReviewTypeCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ReviewTypeCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ReviewTypeCode
	Get
	 ' Code properties cast the stored object straight to ICode: a Nothing value comes back as
	 ' Nothing, and a stored object that does not implement ICode throws InvalidCastException.
	 Return CType(Getter("ReviewTypeCode"),ICode)
	End Get
	Set(Value As Icode)
	 ' Assigning Nothing passes Nothing to Setter; after that the ReviewTypeCodeString setter
	 ' cannot succeed, because it starts from this property's current value.
	 Setter("ReviewTypeCode", Value)
	End Set
	End Property

	''' <summary>
	''' The String companion uses the same storage key as ReviewTypeCode, so the two views never
	''' hold separate values: writing either one changes what the other returns.
	''' </summary>
	Public Property ReviewTypeCodeString As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ReviewTypeCodeString
		Get
			' The second argument True selects another Getter form for the same key; its result is
			' cast to String, which is how this property yields the code as text instead of as an
			' ICode object.
			Return CType(Getter("ReviewTypeCode",True),System.String)
		End Get
		Set(Value As System.String)
			' Resolution runs in three steps: take the current ReviewTypeCode object, call its
			' List with the text, then turn the match into a code object with ToCodeObject. The
			' result is assigned through the Overridable ReviewTypeCode property, so an override
			' of that property also sees string assignments. The current code must not be Nothing,
			' or the call raises NullReferenceException before any lookup happens.
			Me.ReviewTypeCode = Me.ReviewTypeCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets ReviewBlindRuleCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ReviewBlindRuleCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ReviewBlindRuleCode
	Get
	 Return CType(Getter("ReviewBlindRuleCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ReviewBlindRuleCode", Value)
	End Set
	End Property

	''' <summary>
	''' Unlike ReviewTypeCodeString, this companion has no Implements clause, so it is reachable
	''' only through the class type and not through IAbstractCallSubmissionType; like the other
	''' companions it is not Overridable.
	''' </summary>
	Public Property ReviewBlindRuleCodeString As System.String
		Get
			' Reads the ReviewBlindRuleCode key with the True flag, giving text from the same slot
			' the ICode property uses.
			Return CType(Getter("ReviewBlindRuleCode",True),System.String)
		End Get
		Set(Value As System.String)
			' Same resolve-through-List path as the other code companions: the text is looked up
			' in the list held by the current ReviewBlindRuleCode, so that property must already
			' return a non-Nothing code for text to be accepted.
			Me.ReviewBlindRuleCode = Me.ReviewBlindRuleCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets ReviewerApprovedForCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ReviewerApprovedForCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ReviewerApprovedForCode
	Get
	 Return CType(Getter("ReviewerApprovedForCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ReviewerApprovedForCode", Value)
	End Set
	End Property

	''' <summary>
	''' This companion is declared through the interface, so callers holding
	''' IAbstractCallSubmissionType can read and write ReviewerApprovedForCode as text.
	''' </summary>
	Public Property ReviewerApprovedForCodeString As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ReviewerApprovedForCodeString
		Get
			Return CType(Getter("ReviewerApprovedForCode",True),System.String)
		End Get
		Set(Value As System.String)
			' The write replaces ReviewerApprovedForCode with the object produced by the lookup;
			' the existing code object is not modified in place.
			Me.ReviewerApprovedForCode = Me.ReviewerApprovedForCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets WebSubmittalStartDate.
	''' </summary>
	Public Overridable Property WebSubmittalStartDate As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.WebSubmittalStartDate
	Get
		' The web submittal window is stored under its own keys, apart from
		' SubmissionTypeStartDate and SubmissionTypeEndDate; nothing in these accessors ties one
		' window to the other.
		Return CType(Getter("WebSubmittalStartDate"),System.DateTime)
	End Get
	Set(Value As System.DateTime)
		Setter("WebSubmittalStartDate", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets WebSubmittalEndDate.
	''' </summary>
	Public Overridable Property WebSubmittalEndDate As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.WebSubmittalEndDate
	Get
		Return CType(Getter("WebSubmittalEndDate"),System.DateTime)
	End Get
	Set(Value As System.DateTime)
		Setter("WebSubmittalEndDate", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets FinalReviewDate.
	''' </summary>
	Public Overridable Property FinalReviewDate As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.FinalReviewDate
	Get
		' FinalReviewDate and AnnouncementDate are independent keys; like the other dates, an
		' unset value reads as DateTime.MinValue, and no order between them is checked.
		Return CType(Getter("FinalReviewDate"),System.DateTime)
	End Get
	Set(Value As System.DateTime)
		Setter("FinalReviewDate", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets AnnouncementDate.
	''' </summary>
	Public Overridable Property AnnouncementDate As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AnnouncementDate
	Get
		Return CType(Getter("AnnouncementDate"),System.DateTime)
	End Get
	Set(Value As System.DateTime)
		Setter("AnnouncementDate", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets DefaultDaysToReview. 
	''' </summary>
	Public Overridable Property DefaultDaysToReview As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DefaultDaysToReview
	Get
		' Integer settings come back through CType to Int32: Nothing reads as 0, and a stored
		' Int64 above Int32.MaxValue, such as 3000000000, throws OverflowException instead of
		' wrapping.
		Return CType(Getter("DefaultDaysToReview"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("DefaultDaysToReview", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets DefaultMinReqReviewersPerSubmission. 
	''' </summary>
	Public Overridable Property DefaultMinReqReviewersPerSubmission As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DefaultMinReqReviewersPerSubmission
	Get
		' No range check is made here, so a zero or negative minimum reviewer count is stored
		' exactly as set; any limits on it are not applied by these accessors.
		Return CType(Getter("DefaultMinReqReviewersPerSubmission"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("DefaultMinReqReviewersPerSubmission", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets DefaultMaxReviewerAssignments. 
	''' </summary>
	Public Overridable Property DefaultMaxReviewerAssignments As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DefaultMaxReviewerAssignments
	Get
		' DefaultMaxReviewerAssignments and DefaultMaxReviewerOpenAssignments are separate keys;
		' the accessors do not keep the open-assignment limit at or below the total limit.
		Return CType(Getter("DefaultMaxReviewerAssignments"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("DefaultMaxReviewerAssignments", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets DefaultMaxReviewerOpenAssignments. 
	''' </summary>
	Public Overridable Property DefaultMaxReviewerOpenAssignments As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DefaultMaxReviewerOpenAssignments
	Get
		Return CType(Getter("DefaultMaxReviewerOpenAssignments"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("DefaultMaxReviewerOpenAssignments", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets PrimaryAuthorMustBeMemberFlag.
	''' </summary>
	Public Overridable Property PrimaryAuthorMustBeMemberFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.PrimaryAuthorMustBeMemberFlag
	Get
		' Boolean flags convert through CType to Boolean, so an unset value (Nothing) reads as
		' False, and a stored number converts by VB rules, with 0 giving False and any other
		' number giving True.
		Return CType(Getter("PrimaryAuthorMustBeMemberFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("PrimaryAuthorMustBeMemberFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets AuthorValidationStoredProcedure. 
	''' </summary>
	Public Overridable Property AuthorValidationStoredProcedure As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AuthorValidationStoredProcedure
	Get
		' AuthorValidationStoredProcedure is held only as text here; listing available procedures
		' is the job of GetAuthorValidationStoredProcedureList, which this layer does not
		' implement.
		Return CType(Getter("AuthorValidationStoredProcedure"),System.String)
	End Get
	Set(Value As System.String)
		Setter("AuthorValidationStoredProcedure", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets MaxSubmissions. 
	''' </summary>
	Public Overridable Property MaxSubmissions As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.MaxSubmissions
	Get
		' MaxSubmissions, MaxFinalistSubmissions and MaxAcceptedSubmissions are stored
		' independently, and no accessor requires the finalist or accepted limit to stay within
		' the overall maximum. The running counts they relate to, such as TotalSubmissions, are
		' Int64 fields, while these limits are Int32.
		Return CType(Getter("MaxSubmissions"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("MaxSubmissions", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets MaxFinalistSubmissions. 
	''' </summary>
	Public Overridable Property MaxFinalistSubmissions As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.MaxFinalistSubmissions
	Get
		Return CType(Getter("MaxFinalistSubmissions"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("MaxFinalistSubmissions", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets MaxAcceptedSubmissions. 
	''' </summary>
	Public Overridable Property MaxAcceptedSubmissions As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.MaxAcceptedSubmissions
	Get
		Return CType(Getter("MaxAcceptedSubmissions"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("MaxAcceptedSubmissions", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets DefaultMaxSubmissionsPerAuthor. 
	''' </summary>
	Public Overridable Property DefaultMaxSubmissionsPerAuthor As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DefaultMaxSubmissionsPerAuthor
	Get
		' The per-author limits DefaultMaxSubmissionsPerAuthor and
		' DefaultMaxAcceptedSubmissionsPerAuthor are independent Int32 keys; no relation between
		' them, or to MaxSubmissions, is checked here.
		Return CType(Getter("DefaultMaxSubmissionsPerAuthor"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("DefaultMaxSubmissionsPerAuthor", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets DefaultMaxAcceptedSubmissionsPerAuthor. 
	''' </summary>
	Public Overridable Property DefaultMaxAcceptedSubmissionsPerAuthor As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DefaultMaxAcceptedSubmissionsPerAuthor
	Get
		Return CType(Getter("DefaultMaxAcceptedSubmissionsPerAuthor"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("DefaultMaxAcceptedSubmissionsPerAuthor", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets AllowViewingByAllAuthorsFlag.
	''' </summary>
	Public Overridable Property AllowViewingByAllAuthorsFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AllowViewingByAllAuthorsFlag
	Get
		Return CType(Getter("AllowViewingByAllAuthorsFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("AllowViewingByAllAuthorsFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets MinAttachments. 
	''' </summary>
	Public Overridable Property MinAttachments As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.MinAttachments
	Get
		' MinAttachments and MaxAttachments are not compared with each other; with both unset they
		' read 0 and 0, and a minimum above the maximum is stored as given.
		Return CType(Getter("MinAttachments"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("MinAttachments", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets MaxAttachments. 
	''' </summary>
	Public Overridable Property MaxAttachments As System.Int32 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.MaxAttachments
	Get
		Return CType(Getter("MaxAttachments"),System.Int32)
	End Get
	Set(Value As System.Int32)
		Setter("MaxAttachments", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets AllowWebAttachmentFlag.
	''' </summary>
	Public Overridable Property AllowWebAttachmentFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AllowWebAttachmentFlag
	Get
		' AllowWebAttachmentFlag is not linked to MaxAttachments or MaxFileSizeMB in these
		' accessors; each value is read and written on its own.
		Return CType(Getter("AllowWebAttachmentFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("AllowWebAttachmentFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets MaxFileSizeMB. Maximum filesize (MB)  that a user can upload as an attachment to their submission. This is used to control the usage of users while using web submittal. The max size that the user can upload at one time will be pulled from the callsubmissiontype.
	''' </summary>
	Public Overridable Property MaxFileSizeMB As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.MaxFileSizeMB
	Get
		' MaxFileSizeMB is the only Int64 limit in this class, so a stored value above
		' Int32.MaxValue reads back without the OverflowException the Int32 limits would raise.
		Return CType(Getter("MaxFileSizeMB"),System.Int64)
	End Get
	Set(Value As System.Int64)
		Setter("MaxFileSizeMB", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets ValidateTopicControlCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ValidateTopicControlCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidateTopicControlCode
	Get
	 ' ValidateTopicControlCode and ValidationTopicCode are two separate code slots, each with its
	 ' own String companion; setting one leaves the other untouched.
	 Return CType(Getter("ValidateTopicControlCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ValidateTopicControlCode", Value)
	End Set
	End Property

	Public Property ValidateTopicControlCodeString As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidateTopicControlCodeString
		Get
			Return CType(Getter("ValidateTopicControlCode",True),System.String)
		End Get
		Set(Value As System.String)
			' Text is resolved through the current ValidateTopicControlCode object's List, so this
			' setter depends on that property already returning a non-Nothing code.
			Me.ValidateTopicControlCode = Me.ValidateTopicControlCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets ValidationTopicCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ValidationTopicCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidationTopicCode
	Get
	 Return CType(Getter("ValidationTopicCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ValidationTopicCode", Value)
	End Set
	End Property

	Public Property ValidationTopicCodeString As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidationTopicCodeString
		Get
			Return CType(Getter("ValidationTopicCode",True),System.String)
		End Get
		Set(Value As System.String)
			' ValidationTopicCodeString resolves text through ValidationTopicCode's own List, not
			' through the control code's list, and assigns through the Overridable property.
			Me.ValidationTopicCode = Me.ValidationTopicCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets ValidateKeywordControlCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ValidateKeywordControlCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidateKeywordControlCode
	Get
	 Return CType(Getter("ValidateKeywordControlCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ValidateKeywordControlCode", Value)
	End Set
	End Property

	Public Property ValidateKeywordControlCodeString As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidateKeywordControlCodeString
		Get
			Return CType(Getter("ValidateKeywordControlCode",True),System.String)
		End Get
		Set(Value As System.String)
			' The keyword control and keyword validation codes mirror the topic pair: separate
			' keys, separate lists and separate String companions, each resolving against its own
			' current code.
			Me.ValidateKeywordControlCode = Me.ValidateKeywordControlCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets ValidationKeywordCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ValidationKeywordCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidationKeywordCode
	Get
	 Return CType(Getter("ValidationKeywordCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ValidationKeywordCode", Value)
	End Set
	End Property

	Public Property ValidationKeywordCodeString As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ValidationKeywordCodeString
		Get
			Return CType(Getter("ValidationKeywordCode",True),System.String)
		End Get
		Set(Value As System.String)
			Me.ValidationKeywordCode = Me.ValidationKeywordCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets StaffReviewStageFlag.
	''' </summary>
	Public Overridable Property StaffReviewStageFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.StaffReviewStageFlag
	Get
		' StaffReviewStageFlag, FinalistStageFlag and RequiresSeparateLeadReviewFlag are stored
		' flags only; no stage selection or workflow change is performed in these accessors.
		Return CType(Getter("StaffReviewStageFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("StaffReviewStageFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets FinalistStageFlag.
	''' </summary>
	Public Overridable Property FinalistStageFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.FinalistStageFlag
	Get
		Return CType(Getter("FinalistStageFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("FinalistStageFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets RequiresSeparateLeadReviewFlag.
	''' </summary>
	Public Overridable Property RequiresSeparateLeadReviewFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.RequiresSeparateLeadReviewFlag
	Get
		Return CType(Getter("RequiresSeparateLeadReviewFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("RequiresSeparateLeadReviewFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets Comments. Free form comment on submission type.
	''' </summary>
	Public Overridable Property Comments As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.Comments
	Get
		' Comments is the stored text of the submission type; it is unrelated to the Comments
		' parameters of the reviewer methods below, which this layer never stores.
		Return CType(Getter("Comments"),System.String)
	End Get
	Set(Value As System.String)
		Setter("Comments", Value)
	End Set
	End Property

	'''<summary>
	''' Gets AddedOn. Date object was added
	''' </summary>
	Public Overridable ReadOnly Property AddedOn As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AddedOn
	Get
		' The audit values AddedOn, AddedBy, ChangedOn and ChangedBy expose a getter only; this
		' class offers no public setter for them, so their values are whatever the inherited
		' Getter holds for those keys.
		Return CType(Getter("AddedOn"),System.DateTime)
	End Get
	End Property

	'''<summary>
	''' Gets AddedBy. User who added object
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AddedBy
	Get
		Return CType(Getter("AddedBy"),System.String)
	End Get
	End Property

	'''<summary>
	''' Gets ChangedOn. Object change date
	''' </summary>
	Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ChangedOn
	Get
		Return CType(Getter("ChangedOn"),System.DateTime)
	End Get
	End Property

	'''<summary>
	''' Gets ChangedBy. User who changed object
	''' </summary>
	Public Overridable ReadOnly Property ChangedBy As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ChangedBy
	Get
		Return CType(Getter("ChangedBy"),System.String)
	End Get
	End Property

	'''<summary>
	''' Gets ConcurrencyId.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ConcurrencyId
	Get
		' ConcurrencyId is read-only and Int64; it is read through Getter like the other stored
		' values and has no setter in this class.
		Return CType(Getter("ConcurrencyId"),System.Int64)
	End Get
	End Property

	'''<summary>
	''' Gets or sets SubmissionTypeCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property SubmissionTypeCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.SubmissionTypeCode
	Get
	 ' SubmissionTypeCode sits after the audit properties but is an ordinary code slot, with the
	 ' same ICode cast on read and Setter call on write as the review codes.
	 Return CType(Getter("SubmissionTypeCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("SubmissionTypeCode", Value)
	End Set
	End Property

	''' <summary>
	''' Like ReviewBlindRuleCodeString, this companion carries no Implements clause, so
	''' interface-typed callers cannot reach it.
	''' </summary>
	Public Property SubmissionTypeCodeString As System.String
		Get
			Return CType(Getter("SubmissionTypeCode",True),System.String)
		End Get
		Set(Value As System.String)
			Me.SubmissionTypeCode = Me.SubmissionTypeCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets AbstractCallInfo.
	''' Contains {Record} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallInfo As IAbstractCall Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallInfo
	Get
		' Related record: the value stored under AbstractCallInfo is cast to IAbstractCall, and
		' with no setter this class offers no way to repoint the link through this property.
		Return CType(Getter("AbstractCallInfo"), IAbstractCall)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractSubmissions.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractSubmissions As IAbstractSubmissions Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractSubmissions
	Get
		' Child collections are exposed read-only: each property returns the collection object
		' from Getter, cast to its interface type. Callers change children through that collection
		' rather than by replacing it, and a stored object of the wrong type throws
		' InvalidCastException.
		Return CType(Getter("AbstractSubmissions"), IAbstractSubmissions)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeAuthorDisclosureControls.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeAuthorDisclosureControls As IAbstractCallSubmissionTypeAuthorDisclosureControls Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeAuthorDisclosureControls
	Get
		Return CType(Getter("AbstractCallSubmissionTypeAuthorDisclosureControls"), IAbstractCallSubmissionTypeAuthorDisclosureControls)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeDisclosureQuestionControls.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeDisclosureQuestionControls As IAbstractCallSubmissionTypeDisclosureQuestionControls Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeDisclosureQuestionControls
	Get
		Return CType(Getter("AbstractCallSubmissionTypeDisclosureQuestionControls"), IAbstractCallSubmissionTypeDisclosureQuestionControls)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeKeywords.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeKeywords As IAbstractCallSubmissionTypeKeywords Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeKeywords
	Get
		Return CType(Getter("AbstractCallSubmissionTypeKeywords"), IAbstractCallSubmissionTypeKeywords)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeTopics.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeTopics As IAbstractCallSubmissionTypeTopics Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeTopics
	Get
		Return CType(Getter("AbstractCallSubmissionTypeTopics"), IAbstractCallSubmissionTypeTopics)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeProductLinks.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeProductLinks As IAbstractCallSubmissionTypeProductLinks Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeProductLinks
	Get
		Return CType(Getter("AbstractCallSubmissionTypeProductLinks"), IAbstractCallSubmissionTypeProductLinks)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeReviewBoards.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewBoards As IAbstractCallSubmissionTypeReviewBoards Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeReviewBoards
	Get
		Return CType(Getter("AbstractCallSubmissionTypeReviewBoards"), IAbstractCallSubmissionTypeReviewBoards)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeReviewers.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewers As IAbstractCallSubmissionTypeReviewers Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeReviewers
	Get
		Return CType(Getter("AbstractCallSubmissionTypeReviewers"), IAbstractCallSubmissionTypeReviewers)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeReviewerEvaluationControls.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewerEvaluationControls As IAbstractCallSubmissionTypeReviewerEvaluationControls Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeReviewerEvaluationControls
	Get
		Return CType(Getter("AbstractCallSubmissionTypeReviewerEvaluationControls"), IAbstractCallSubmissionTypeReviewerEvaluationControls)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeStaffs.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeStaffs As IAbstractCallSubmissionTypeStaffs Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeStaffs
	Get
		Return CType(Getter("AbstractCallSubmissionTypeStaffs"), IAbstractCallSubmissionTypeStaffs)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeScoringControls.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeScoringControls As IAbstractCallSubmissionTypeScoringControls Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeScoringControls
	Get
		Return CType(Getter("AbstractCallSubmissionTypeScoringControls"), IAbstractCallSubmissionTypeScoringControls)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeTextBlockControls.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeTextBlockControls As IAbstractCallSubmissionTypeTextBlockControls Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeTextBlockControls
	Get
		Return CType(Getter("AbstractCallSubmissionTypeTextBlockControls"), IAbstractCallSubmissionTypeTextBlockControls)
	End Get
	End Property

	'''<summary>
	''' Gets VolunteerEventJob.
	''' Contains {Record} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property VolunteerEventJob As CALNENIX.API.VolunteerInfo.IVolunteerEventJob Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.VolunteerEventJob
	Get
		' VolunteerEventJob is typed from the VolunteerInfo namespace, so this object links to a
		' record outside AbstractInfo, again read-only.
		Return CType(Getter("VolunteerEventJob"), CALNENIX.API.VolunteerInfo.IVolunteerEventJob)
	End Get
	End Property

	'''<summary>
	''' Gets IsSubmissionTypeActive.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property IsSubmissionTypeActive As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.IsSubmissionTypeActive
	Get
	 ' Computed values skip Getter and return the Friend fields declared with the class state, so
	 ' they are not stored under keys and are absent from the PropertyDescriptors name list. Until
	 ' code in the same assembly assigns the field, this reads False.
	 Return _IsSubmissionTypeActive
	End Get
	End Property

	'''<summary>
	''' Gets IsSubmissionAllowed.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property IsSubmissionAllowed As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.IsSubmissionAllowed
	Get
	 Return _IsSubmissionAllowed
	End Get
	End Property

	'''<summary>
	''' Gets IsWebSubmissionAllowed.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property IsWebSubmissionAllowed As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.IsWebSubmissionAllowed
	Get
	 Return _IsWebSubmissionAllowed
	End Get
	End Property

	'''<summary>
	''' Gets TotalSubmissions.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property TotalSubmissions As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.TotalSubmissions
	Get
	 ' Counters are Int64 and start at 0; these properties do not recompute them from
	 ' AbstractSubmissions, so they report whatever value was last written to the Friend field.
	 Return _TotalSubmissions
	End Get
	End Property

	'''<summary>
	''' Gets TotalCallStructureFinalistSubmissions.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property TotalCallStructureFinalistSubmissions As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.TotalCallStructureFinalistSubmissions
	Get
	 Return _TotalCallStructureFinalistSubmissions
	End Get
	End Property

	'''<summary>
	''' Gets TotalSubmissionTypeAcceptedSubmissions.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property TotalSubmissionTypeAcceptedSubmissions As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.TotalSubmissionTypeAcceptedSubmissions
	Get
	 Return _TotalSubmissionTypeAcceptedSubmissions
	End Get
	End Property

	'''<summary>
	''' Gets or sets WebSubmittalOverrideCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property WebSubmittalOverrideCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.WebSubmittalOverrideCode
	Get
	 Return CType(Getter("WebSubmittalOverrideCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("WebSubmittalOverrideCode", Value)
	End Set
	End Property

	''' <summary>
	''' This companion has no Implements clause, so only class-typed code can set the web submittal
	''' override code as text.
	''' </summary>
	Public Property WebSubmittalOverrideCodeString As System.String
		Get
			Return CType(Getter("WebSubmittalOverrideCode",True),System.String)
		End Get
		Set(Value As System.String)
			' Resolves the text against the current WebSubmittalOverrideCode's List and assigns
			' the result through the Overridable property; a Nothing current code raises
			' NullReferenceException.
			Me.WebSubmittalOverrideCode = Me.WebSubmittalOverrideCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeInstructions.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeInstructions As IAbstractCallSubmissionTypeInstructions Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeInstructions
	Get
		Return CType(Getter("AbstractCallSubmissionTypeInstructions"), IAbstractCallSubmissionTypeInstructions)
	End Get
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeReviewProcessList.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewProcessList As IAbstractCallSubmissionTypeReviewProcessList Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeReviewProcessList
	Get
		Return CType(Getter("AbstractCallSubmissionTypeReviewProcessList"), IAbstractCallSubmissionTypeReviewProcessList)
	End Get
	End Property

	'''<summary>
	''' Gets or sets AllowSubmissionRequirementsFlag.
	''' </summary>
	Public Overridable Property AllowSubmissionRequirementsFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AllowSubmissionRequirementsFlag
	Get
		Return CType(Getter("AllowSubmissionRequirementsFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("AllowSubmissionRequirementsFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets SetupCompletedFlag. This is an internal denotation to whether or not a submission type setup has been completed.  Setup is considered complete after the info in each of the 5 tabs for setup have been completed.
	''' </summary>
	Public Overridable Property SetupCompletedFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.SetupCompletedFlag
	Get
		' SetupCompletedFlag is an ordinary stored flag: the accessors inspect no other property
		' to decide whether setup is complete, so the flag changes only when a caller sets it.
		Return CType(Getter("SetupCompletedFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("SetupCompletedFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets AbstractCallSubmissionTypeFileTypeControls.
	''' Contains {BusinessObjectCollection} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeFileTypeControls As IAbstractCallSubmissionTypeFileTypeControls Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AbstractCallSubmissionTypeFileTypeControls
	Get
		Return CType(Getter("AbstractCallSubmissionTypeFileTypeControls"), IAbstractCallSubmissionTypeFileTypeControls)
	End Get
	End Property

	'''<summary>
	''' Gets TotalSubmissionsNeedStaffAction.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property TotalSubmissionsNeedStaffAction As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.TotalSubmissionsNeedStaffAction
	Get
	 ' TotalSubmissionsNeedStaffAction, TotalSubmissionsUnassigned and
	 ' TotalSubmissionsAwaitingFinalDecision are independent fields; none is derived from another
	 ' or from TotalSubmissions here.
	 Return _TotalSubmissionsNeedStaffAction
	End Get
	End Property

	'''<summary>
	''' Gets TotalSubmissionsUnassigned.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property TotalSubmissionsUnassigned As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.TotalSubmissionsUnassigned
	Get
	 Return _TotalSubmissionsUnassigned
	End Get
	End Property

	'''<summary>
	''' Gets TotalSubmissionsAwaitingFinalDecision.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property TotalSubmissionsAwaitingFinalDecision As System.Int64 Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.TotalSubmissionsAwaitingFinalDecision
	Get
	 Return _TotalSubmissionsAwaitingFinalDecision
	End Get
	End Property

	'''<summary>
	''' Gets StaffNamesAndRoles.
	''' Included in {DefaultFields} container
	''' </summary>
	Public Overridable ReadOnly Property StaffNamesAndRoles As System.String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.StaffNamesAndRoles
	Get
	 ' StaffNamesAndRoles is initialised to String.Empty rather than Nothing, so callers get an
	 ' empty string before any value is assigned.
	 Return _StaffNamesAndRoles
	End Get
	End Property

	'''<summary>
	''' Gets or sets AllowSubmitterUpdateAfterAcceptFlag.
	''' </summary>
	Public Overridable Property AllowSubmitterUpdateAfterAcceptFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AllowSubmitterUpdateAfterAcceptFlag
	Get
		' Unlike the computed properties above, this flag and the flags that follow are stored
		' through Getter and Setter and are listed in PropertyDescriptors.
		Return CType(Getter("AllowSubmitterUpdateAfterAcceptFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("AllowSubmitterUpdateAfterAcceptFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets AllowRvwrsToSelectSubmissionsFlag.
	''' </summary>
	Public Overridable Property AllowRvwrsToSelectSubmissionsFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.AllowRvwrsToSelectSubmissionsFlag
	Get
		Return CType(Getter("AllowRvwrsToSelectSubmissionsFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("AllowRvwrsToSelectSubmissionsFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseCategoryFlag.
	''' </summary>
	Public Overridable Property UseCategoryFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseCategoryFlag
	Get
		' UseCategoryFlag and EnableCategoryForAuthorEntryFlag are separate keys; setting one does
		' not change the other in these accessors.
		Return CType(Getter("UseCategoryFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseCategoryFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseAudienceLevelOfExpertiseFlag.
	''' </summary>
	Public Overridable Property UseAudienceLevelOfExpertiseFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseAudienceLevelOfExpertiseFlag
	Get
		Return CType(Getter("UseAudienceLevelOfExpertiseFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseAudienceLevelOfExpertiseFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseLengthInMinutesFlag. 
	''' </summary>
	Public Overridable Property UseLengthInMinutesFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseLengthInMinutesFlag
	Get
		' UseLengthInMinutesFlag through UseKeywordsFlag each map one-to-one to a key of the same
		' name; renaming one means changing the property, its Getter and Setter keys and its
		' PropertyDescriptors entry together.
		Return CType(Getter("UseLengthInMinutesFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseLengthInMinutesFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UsePermissionToPublishFlag.
	''' </summary>
	Public Overridable Property UsePermissionToPublishFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UsePermissionToPublishFlag
	Get
		Return CType(Getter("UsePermissionToPublishFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UsePermissionToPublishFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UsePermissionToRecordFlag.
	''' </summary>
	Public Overridable Property UsePermissionToRecordFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UsePermissionToRecordFlag
	Get
		Return CType(Getter("UsePermissionToRecordFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UsePermissionToRecordFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UsePermissionToPhotographFlag.
	''' </summary>
	Public Overridable Property UsePermissionToPhotographFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UsePermissionToPhotographFlag
	Get
		Return CType(Getter("UsePermissionToPhotographFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UsePermissionToPhotographFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseAuthorDisclosureQuestionFlag.
	''' </summary>
	Public Overridable Property UseAuthorDisclosureQuestionFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseAuthorDisclosureQuestionFlag
	Get
		Return CType(Getter("UseAuthorDisclosureQuestionFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseAuthorDisclosureQuestionFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseSubmissionDisclosureQuestionFlag.
	''' </summary>
	Public Overridable Property UseSubmissionDisclosureQuestionFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseSubmissionDisclosureQuestionFlag
	Get
		Return CType(Getter("UseSubmissionDisclosureQuestionFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseSubmissionDisclosureQuestionFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseTextBlocksFlag.
	''' </summary>
	Public Overridable Property UseTextBlocksFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseTextBlocksFlag
	Get
		Return CType(Getter("UseTextBlocksFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseTextBlocksFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseTopicsFlag.
	''' </summary>
	Public Overridable Property UseTopicsFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseTopicsFlag
	Get
		Return CType(Getter("UseTopicsFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseTopicsFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseKeywordsFlag.
	''' </summary>
	Public Overridable Property UseKeywordsFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseKeywordsFlag
	Get
		Return CType(Getter("UseKeywordsFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseKeywordsFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets ContributorDesignationCode. 
	''' Contains {Code} object. 
	''' Included in {AbstractCallSubmissionTypeList} container
	''' </summary>
	Public Overridable Property ContributorDesignationCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ContributorDesignationCode
	Get
	 ' ContributorDesignationCode follows the same ICode pattern as the other codes; its String
	 ' companion below lacks an Implements clause.
	 Return CType(Getter("ContributorDesignationCode"),ICode)
	End Get
	Set(Value As Icode)
	 Setter("ContributorDesignationCode", Value)
	End Set
	End Property

	Public Property ContributorDesignationCodeString As System.String
		Get
			Return CType(Getter("ContributorDesignationCode",True),System.String)
		End Get
		Set(Value As System.String)
			' Resolves through the current ContributorDesignationCode's List; with that property
			' Nothing, the call fails with NullReferenceException before any lookup.
			Me.ContributorDesignationCode = Me.ContributorDesignationCode.List(Value).ToCodeObject()
		End Set
	End Property

	'''<summary>
	''' Gets or sets EnableCategoryForAuthorEntryFlag.
	''' </summary>
	Public Overridable Property EnableCategoryForAuthorEntryFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.EnableCategoryForAuthorEntryFlag
	Get
		Return CType(Getter("EnableCategoryForAuthorEntryFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("EnableCategoryForAuthorEntryFlag", Value)
	End Set
	End Property

	'''<summary>
	''' Gets or sets UseSubmitterPresentingFlag. 
	''' </summary>
	Public Overridable Property UseSubmitterPresentingFlag As System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.UseSubmitterPresentingFlag
	Get
		Return CType(Getter("UseSubmitterPresentingFlag"),System.Boolean)
	End Get
	Set(Value As System.Boolean)
		Setter("UseSubmitterPresentingFlag", Value)
	End Set
	End Property


#End Region

#Region "Methods"

	''' <summary>
	''' Because the method is Overridable and implements the interface member, an interface call
	''' dispatches to a derived override when the runtime type has one; otherwise it lands here and
	''' throws, returning no DataTable.
	''' </summary>
	Public Overridable Function GetAuthorValidationStoredProcedureList() As System.Data.DataTable Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.GetAuthorValidationStoredProcedureList

		' The exception message names the method, so the failing call can be identified from the
		' exception text alone.
		Throw new System.NotImplementedException(" GetAuthorValidationStoredProcedureList is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


	''' <summary>
	''' Takes the reviewer ids as one String, plus a Boolean and two texts; this version throws
	''' before reading any argument or touching any state, so it leaves no partial change.
	''' </summary>
	Public Overridable Function InactivateReviewersFromSubTypeAssignment(AbsCallSubTypeReviewerIds as System.String,CancelCurrentReviewAssignments as System.Boolean,InactivationReason as System.String,Comments as System.String) as System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.InactivateReviewersFromSubTypeAssignment

		Throw new System.NotImplementedException(" InactivateReviewersFromSubTypeAssignment is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


	''' <summary>
	''' Decline takes no cancel flag, unlike inactivate and withdraw; like them it throws here
	''' without reading its arguments.
	''' </summary>
	Public Overridable Function DeclineReviewersFromSubTypeAssignment(AbsCallSubTypeReviewerIds as System.String,DeclineReason as System.String,Comments as System.String) as System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.DeclineReviewersFromSubTypeAssignment

		Throw new System.NotImplementedException(" DeclineReviewersFromSubTypeAssignment is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


	''' <summary>
	''' Parameter order differs from InactivateReviewersFromSubTypeAssignment: the Boolean comes
	''' first here, so positional calls must not copy argument order between the two.
	''' </summary>
	Public Overridable Function WithdrawReviewersFromSubTypeAssignment(CancelCurrentReviewAssignments as System.Boolean,AbsCallSubTypeReviewerIds as System.String,WithdrawalReason as System.String,Comments as System.String) as System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.WithdrawReviewersFromSubTypeAssignment

		Throw new System.NotImplementedException(" WithdrawReviewersFromSubTypeAssignment is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


	''' <summary>
	''' Reactivation takes only the ids string; this version throws NotImplementedException for
	''' every call, whatever the input.
	''' </summary>
	Public Overridable Function ReactivateReviewersFromSubTypeAssignment(AbsCallSubTypeReviewerIds as System.String) as System.Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType.ReactivateReviewersFromSubTypeAssignment

		Throw new System.NotImplementedException(" ReactivateReviewersFromSubTypeAssignment is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


#End Region

#Region "Views"

	''' <summary>
	''' Shared, so it needs no instance: it asks App for the properties of the type mapped from
	''' IAbstractCallSubmissionType and returns them in a fixed display order.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim attrs() As Attribute
		' ReDim with upper bound 0 gives a one-element array, which the next line fills.
		ReDim attrs(0)
		' This single attribute is the whole attribute argument passed to GetProperties below;
		' adding or changing entries changes what that call receives.
		attrs(0) = New BindableAttribute(True)

		' The type comes from GetAPITypeForInterface rather than from GetType of this class, so
		' the descriptors describe whichever type App associates with the interface.
		Dim pdc As PropertyDescriptorCollection = _
			Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)), attrs)

		' descriptive labels are on each property in the business object

		Dim Names() As String = New String() {
		"OrganizationId",
		"OrganizationUnitId",
		"AbstractCallCode",
		"Description",
		"SubmissionTypeStartDate",
		"SubmissionTypeEndDate",
		"ReviewTypeCode",
		"ReviewBlindRuleCode",
		"ReviewerApprovedForCode",
		"WebSubmittalStartDate",
		"WebSubmittalEndDate",
		"FinalReviewDate",
		"AnnouncementDate",
		"DefaultDaysToReview",
		"DefaultMinReqReviewersPerSubmission",
		"DefaultMaxReviewerAssignments",
		"DefaultMaxReviewerOpenAssignments",
		"PrimaryAuthorMustBeMemberFlag",
		"AuthorValidationStoredProcedure",
		"MaxSubmissions",
		"MaxFinalistSubmissions",
		"MaxAcceptedSubmissions",
		"DefaultMaxSubmissionsPerAuthor",
		"DefaultMaxAcceptedSubmissionsPerAuthor",
		"AllowViewingByAllAuthorsFlag",
		"MinAttachments",
		"MaxAttachments",
		"AllowWebAttachmentFlag",
		"MaxFileSizeMB",
		"ValidateTopicControlCode",
		"ValidationTopicCode",
		"ValidateKeywordControlCode",
		"ValidationKeywordCode",
		"StaffReviewStageFlag",
		"FinalistStageFlag",
		"RequiresSeparateLeadReviewFlag",
		"Comments",
		"AddedOn",
		"AddedBy",
		"ChangedOn",
		"ChangedBy",
		"ConcurrencyId",
		"SubmissionTypeCode",
		 "WebSubmittalOverrideCode",
 "AllowSubmissionRequirementsFlag",
 "SetupCompletedFlag",
		"AllowSubmitterUpdateAfterAcceptFlag",
		"AllowRvwrsToSelectSubmissionsFlag",
		"UseCategoryFlag",
		"UseAudienceLevelOfExpertiseFlag",
		"UseLengthInMinutesFlag",
		"UsePermissionToPublishFlag",
		"UsePermissionToRecordFlag",
		"UsePermissionToPhotographFlag",
		"UseAuthorDisclosureQuestionFlag",
		"UseSubmissionDisclosureQuestionFlag",
		"UseTextBlocksFlag",
		"UseTopicsFlag",
		"UseKeywordsFlag",
		"ContributorDesignationCode",
		"EnableCategoryForAuthorEntryFlag",
		"UseSubmitterPresentingFlag"
		}
		' PropertyDescriptorCollection.Sort places the named properties first in the order given,
		' then the rest in default alphabetical order; names not in pdc are skipped. For example,
		' with OrganizationId, TotalSubmissions, AbstractCallCode and Description present, the
		' result is OrganizationId, AbstractCallCode, Description, then TotalSubmissions, since
		' computed and companion properties are not in Names.
		Return pdc.Sort(Names)
	End Function


#End Region

End Class
End Namespace
