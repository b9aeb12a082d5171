' Represents one abstract review-process record as a business object, where every data property
' reads and writes a named value through the base class's Getter and Setter. Each code-valued
' field comes as a pair: an ICode property on the interface, and a String companion that reads the
' code's text form and writes by looking the text up in the current code's list. The constructors
' only forward to the base class for the empty, container, row, schema and deserialization cases.
' ContainerType names the matching collection class, and the shared PropertyDescriptors returns
' the bindable properties in the fixed order of its name array.
Namespace AbstractInfo
''' <summary>
''' Serializable goes together with the SerializationInfo constructor below, which hands the stream
''' state to the base class; keep both if either changes.
''' </summary>
<Serializable(), ComponentModel.Description("Abstract Review Process Base")> _
Public Class AbstractReviewProcessBase
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase

#Region "Constructors"

  ''' <summary>
  ''' Builds an object that is tied to no container, row or schema; any setup is left to the base
  ''' class.
  ''' </summary>
  Public Sub New()
    MyBase.new()
  End Sub

	''' <summary>
	''' Same as the container-and-row overload called with a Nothing row, so the base class receives
	''' the container but no existing row.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.new(Container, Nothing)
	End Sub

	''' <summary>
	''' Binds the object to an existing row in a container; the values later returned by Getter come
	''' from whatever state the base class builds from these two arguments.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.new(Container, Row)
	End Sub

  ''' <summary>
  ''' Schema-only construction, forwarded as is to the matching base constructor.
  ''' </summary>
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.new(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization path; it adds nothing of its own, so any field this class might add later
  ''' would need to be restored here as well.
  ''' </summary>
  Public Sub New(ByVal info As System.runtime.serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.new(info, context)
  End Sub

#End Region

#Region "Populate"

  ''' <summary>
  ''' Reports AbstractReviewProcessBases as the collection type for this object; keep it in step
  ''' with the collection class if that class is renamed or replaced.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(AbstractInfo.AbstractReviewProcessBases)
    End Get
  End Property

#End Region

#Region "Data Properties"

  ''' <summary>
  ''' Browsable(False) hides the key from property grids, but it stays settable through code and the
  ''' interface.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
	Public Overridable Property AbstractReviewProcessBaseId As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AbstractReviewProcessBaseId
		Get
      ' CType turns a Nothing from Getter into 0 for a Long, so a missing id reads as 0, not as
      ' Nothing; for example, an unset value gives AbstractReviewProcessBaseId = 0.
      Return CType(Getter("AbstractReviewProcessBaseId"), Long)
		End Get
		Set(ByVal Value As Long)
      Setter("AbstractReviewProcessBaseId", Value)
		End Set
	End Property

  ''' <summary>
  ''' DisplayName sets only the label shown in a property grid; Getter and Setter still use the
  ''' property name as the key.
  ''' </summary>
  <System.ComponentModel.DisplayName("Organization")> _
	Public Overridable Property OrganizationId As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.OrganizationId
		Get
      Return CType(Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
      Setter("OrganizationId", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Organization Unit")> _
	Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.OrganizationUnitId
		Get
      Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
		End Set
	End Property

  ''' <summary>
  ''' Holds the code object itself; the String companion below is the text view of the same stored
  ''' value.
  ''' </summary>
  <System.ComponentModel.DisplayName("Review Type")> _
  Public Overridable Property ReviewTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ReviewTypeCode
    Get
      Return CType(Getter("ReviewTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ReviewTypeCode", Value)
    End Set
  End Property
  ''' <summary>
  ''' Not Overridable and not on the interface, so code that works through
  ''' IAbstractReviewProcessBase cannot see this text view.
  ''' </summary>
  Public Property ReviewTypeCodeString As String
    Get
      ' Passes True as the second argument to Getter to ask for the text form of the same key, and
      ' casts that result directly to String.
      Return CType(Getter("ReviewTypeCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The lookup uses the List of the code that is already stored, so ReviewTypeCode must be
      ' non-Nothing before the text setter is used; the result is then assigned through the ICode
      ' property, so any override of that setter still runs.
      Me.ReviewTypeCode = Me.ReviewTypeCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Staff Review Stage")> _
  Public Overridable Property StaffReviewStageCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.StaffReviewStageCode
    Get
      ' Same storage pattern as ReviewTypeCode, keyed by "StaffReviewStageCode".
      Return CType(Getter("StaffReviewStageCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("StaffReviewStageCode", Value)
    End Set
  End Property
  Public Property StaffReviewStageCodeString As String
    Get
      Return CType(Getter("StaffReviewStageCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the text through the current stage code's list, so it needs a stage code to be
      ' set already, as with ReviewTypeCodeString.
      Me.StaffReviewStageCode = Me.StaffReviewStageCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Finalist Stage")> _
  Public Overridable Property FinalistStageCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.FinalistStageCode
    Get
      Return CType(Getter("FinalistStageCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("FinalistStageCode", Value)
    End Set
  End Property
  Public Property FinalistStageCodeString As String
    Get
      Return CType(Getter("FinalistStageCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Same lookup-then-assign path; FinalistStageCode must hold a code before text can be
      ' written here.
      Me.FinalistStageCode = Me.FinalistStageCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Reviewers Required")> _
  Public Overridable Property RequiresMultipleReviewersCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.RequiresMultipleReviewersCode
    Get
      Return CType(Getter("RequiresMultipleReviewersCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("RequiresMultipleReviewersCode", Value)
    End Set
  End Property
  Public Property RequiresMultipleReviewersCodeString As String
    Get
      Return CType(Getter("RequiresMultipleReviewersCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The text is resolved against the list of the code currently held in
      ' RequiresMultipleReviewersCode, then stored as a code object.
      Me.RequiresMultipleReviewersCode = Me.RequiresMultipleReviewersCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Lead Review")> _
  Public Overridable Property RequiresSeparateLeadReviewCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.RequiresSeparateLeadReviewCode
    Get
      Return CType(Getter("RequiresSeparateLeadReviewCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("RequiresSeparateLeadReviewCode", Value)
    End Set
  End Property
  Public Property RequiresSeparateLeadReviewCodeString As String
    Get
      Return CType(Getter("RequiresSeparateLeadReviewCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Same pattern again; the new value has to be one that the current code's list can resolve.
      Me.RequiresSeparateLeadReviewCode = Me.RequiresSeparateLeadReviewCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Sequence")> _
	Public Overridable Property ReviewProcessSequence As Integer Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ReviewProcessSequence
		Get
      ' A Nothing from Getter becomes 0 through CType, so an unset sequence reads as 0.
      Return CType(Getter("ReviewProcessSequence"), Integer)
		End Get
		Set(ByVal Value As Integer)
      Setter("ReviewProcessSequence", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Event")> _
  Public Overridable Property ReviewProcessEventCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ReviewProcessEventCode
    Get
      Return CType(Getter("ReviewProcessEventCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ReviewProcessEventCode", Value)
    End Set
  End Property
  Public Property ReviewProcessEventCodeString As String
    Get
      Return CType(Getter("ReviewProcessEventCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the event text through the list of the event code already stored, then assigns
      ' through the overridable property.
      Me.ReviewProcessEventCode = Me.ReviewProcessEventCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Resulting External Status")> _
  Public Overridable Property ResultingExternalStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ResultingExternalStatusCode
    Get
      Return CType(Getter("ResultingExternalStatusCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ResultingExternalStatusCode", Value)
    End Set
  End Property
  Public Property ResultingExternalStatusCodeString As String
    Get
      Return CType(Getter("ResultingExternalStatusCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' External status text is turned into a code object through the list of the current external
      ' status code.
      Me.ResultingExternalStatusCode = Me.ResultingExternalStatusCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Resulting Internal Status")> _
  Public Overridable Property ResultingInternalStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ResultingInternalStatusCode
    Get
      Return CType(Getter("ResultingInternalStatusCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ResultingInternalStatusCode", Value)
    End Set
  End Property
  Public Property ResultingInternalStatusCodeString As String
    Get
      Return CType(Getter("ResultingInternalStatusCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Internal status text follows the same path, using the current internal status code's list.
      Me.ResultingInternalStatusCode = Me.ResultingInternalStatusCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.DisplayName("Requires Staff Action")> _
	Public Overridable Property RequiresStaffActionFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.RequiresStaffActionFlag
		Get
      ' For Boolean flags, CType turns a Nothing from Getter into False, so an unset flag reads as
      ' not required.
      Return CType(Getter("RequiresStaffActionFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("RequiresStaffActionFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Requires Minimum Invited")> _
	Public Overridable Property RequiresMinimumReviewersInvitedFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.RequiresMinimumReviewersInvitedFlag
		Get
      Return CType(Getter("RequiresMinimumReviewersInvitedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("RequiresMinimumReviewersInvitedFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Notify Author")> _
	Public Overridable Property NotifyAuthorFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.NotifyAuthorFlag
		Get
      Return CType(Getter("NotifyAuthorFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("NotifyAuthorFlag", Value)
		End Set
	End Property

  ''' <summary>
  ''' The label "Generic Template" is attached to a Long id; CType gives 0 when Getter returns
  ''' Nothing.
  ''' </summary>
  <System.ComponentModel.DisplayName("Generic Template")> _
	Public Overridable Property AuthorNotificationServiceNotificationId As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AuthorNotificationServiceNotificationId
		Get
      Return CType(Getter("AuthorNotificationServiceNotificationId"), Long)
		End Get
		Set(ByVal Value As Long)
      Setter("AuthorNotificationServiceNotificationId", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Notify Reviewer")> _
	Public Overridable Property NotifyReviewerFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.NotifyReviewerFlag
		Get
      Return CType(Getter("NotifyReviewerFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("NotifyReviewerFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Notify Staff")> _
	Public Overridable Property NotifyStaffFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.NotifyStaffFlag
		Get
      Return CType(Getter("NotifyStaffFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("NotifyStaffFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Gen. Customer Activity")> _
	Public Overridable Property CreateAuthorCustomerActivityFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.CreateAuthorCustomerActivityFlag
		Get
      ' Stored under "CreateAuthorCustomerActivityFlag", while the grid label is "Gen. Customer
      ' Activity".
      Return CType(Getter("CreateAuthorCustomerActivityFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("CreateAuthorCustomerActivityFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Event Caption")> _
  Public Overridable Property EventCaptionText As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.EventCaptionText
    Get
      ' Strings pass through CType unchanged, so a Nothing value stays Nothing here instead of
      ' becoming an empty string.
      Return CType(Getter("EventCaptionText"), String)
    End Get
    Set(ByVal Value As String)
      Setter("EventCaptionText", Value)
    End Set
  End Property

  <System.ComponentModel.DisplayName("Event Explanation")> _
  Public Overridable Property EventExplanationText As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.EventExplanationText
    Get
      Return CType(Getter("EventExplanationText"), String)
    End Get
    Set(ByVal Value As String)
      Setter("EventExplanationText", Value)
    End Set
  End Property

  <System.ComponentModel.DisplayName("Comments")> _
  Public Overridable Property Comments As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.Comments
    Get
      Return CType(Getter("Comments"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Comments", Value)
    End Set
  End Property

  <System.ComponentModel.DisplayName("Finalist Action")> _
	Public Overridable Property FinalistFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.FinalistFlag
		Get
      ' Like the other flags, this reads False when the stored value is Nothing.
      Return CType(Getter("FinalistFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("FinalistFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Accepted Action")> _
	Public Overridable Property AcceptedFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AcceptedFlag
		Get
      Return CType(Getter("AcceptedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("AcceptedFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Final Review Completed")> _
	Public Overridable Property FinalReviewCompletedFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.FinalReviewCompletedFlag
		Get
      Return CType(Getter("FinalReviewCompletedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("FinalReviewCompletedFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Final Decision")> _
	Public Overridable Property FinalDecisionFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.FinalDecisionFlag
		Get
      Return CType(Getter("FinalDecisionFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("FinalDecisionFlag", Value)
		End Set
	End Property

  ''' <summary>
  ''' Read-only audit value with no setter here, so it can change only through the base class; a
  ''' Nothing converts to Date.MinValue through CType.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AddedOn
		Get
      Return CType(Getter("AddedOn"), Date)
		End Get
  End Property

  ''' <summary>
  ''' Read-only, like AddedOn, and hidden from grids by Browsable(False).
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AddedBy
		Get
      Return CType(Getter("AddedBy"), String)
		End Get
  End Property

  <System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ChangedOn
		Get
      ' A Nothing from Getter gives Date.MinValue, the same as AddedOn.
      Return CType(Getter("ChangedOn"), Date)
		End Get
  End Property

  <System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ChangedBy
		Get
      Return CType(Getter("ChangedBy"), String)
		End Get
  End Property

  ''' <summary>
  ''' Read-only, so callers cannot set this value directly; a Nothing reads as 0.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ConcurrencyId
		Get
      Return CType(Getter("ConcurrencyId"), Long)
		End Get
  End Property

  <System.ComponentModel.DisplayName("Notification Body")> _
	Public Overridable Property AuthorNotificationEmailBody As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AuthorNotificationEmailBody
		Get
      ' Plain text value; it is not linked in code to AuthorNotificationServiceNotificationId or
      ' NotifyAuthorFlag.
      Return CType(Getter("AuthorNotificationEmailBody"), String)
		End Get
		Set(ByVal Value As String)
      Setter("AuthorNotificationEmailBody", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Requires Minimum Accepted")> _
	Public Overridable Property RequiresMinimumReviewersAcceptedFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.RequiresMinimumReviewersAcceptedFlag
		Get
      ' Stored separately from RequiresMinimumReviewersInvitedFlag; setting one never changes the
      ' other.
      Return CType(Getter("RequiresMinimumReviewersAcceptedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("RequiresMinimumReviewersAcceptedFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Min Reviews Completed")> _
	Public Overridable Property RequiresMinimumReviewsCompletedFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.RequiresMinimumReviewsCompletedFlag
		Get
      Return CType(Getter("RequiresMinimumReviewsCompletedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("RequiresMinimumReviewsCompletedFlag", Value)
		End Set
	End Property

  <System.ComponentModel.DisplayName("Resulting Assignment Status")> _
  Public Overridable Property ResultingAssignmentStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.ResultingAssignmentStatusCode
    Get
      Return CType(Getter("ResultingAssignmentStatusCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ResultingAssignmentStatusCode", Value)
    End Set
  End Property
  Public Property ResultingAssignmentStatusCodeString As String
    Get
      Return CType(Getter("ResultingAssignmentStatusCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' As with the other String companions, ResultingAssignmentStatusCode must already hold a
      ' code so that its list can resolve the text.
      Me.ResultingAssignmentStatusCode = Me.ResultingAssignmentStatusCode.List.Item(Value).toCodeObject()
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public Overridable ReadOnly Property AbstractReviewProcessEmailBases As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AbstractReviewProcessEmailBases
    Get
      ' Read-only, so callers change the child email collection they get back rather than
      ' replacing it; its contents depend entirely on what Getter returns under this key.
      Return CType(Getter("AbstractReviewProcessEmailBases"), CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases)
    End Get
  End Property

  <System.ComponentModel.DisplayName("Author Can Edit")> _
  Public Overridable Property AuthorCanEditFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase.AuthorCanEditFlag
		Get
      ' Reads False when Getter returns Nothing, in the same way as the other flags.
      Return CType(Getter("AuthorCanEditFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
      Setter("AuthorCanEditFlag", Value)
		End Set
	End Property
  
#End Region

#Region "PropertyDescriptors"

  ''' <summary>
  ''' Shared, so it can be called without an instance; it describes the API type mapped from
  ''' IAbstractReviewProcessBase, not necessarily this class.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As  ComponentModel.PropertyDescriptorCollection

		' Names in the order the properties should appear; a property added to the interface needs
		' its name added here to get a fixed place, otherwise it falls into the alphabetical tail.
		Dim sort() As String = _
			{"AbstractReviewProcessBaseId", _
			 "OrganizationId", _
			 "OrganizationUnitId", _
			 "ReviewTypeCode", _
			 "StaffReviewStageCode", _
			 "FinalistStageCode", _
			 "RequiresMultipleReviewersCode", _
			 "RequiresSeparateLeadReviewCode", _
			 "ReviewProcessSequence", _
			 "ReviewProcessEventCode", _
			 "ResultingExternalStatusCode", _
			 "ResultingInternalStatusCode", _
			 "RequiresStaffActionFlag", _
			 "RequiresMinimumReviewersInvitedFlag", _
			 "NotifyAuthorFlag", _
			 "AuthorNotificationServiceNotificationId", _
			 "NotifyReviewerFlag", _
			 "NotifyStaffFlag", _
			 "CreateAuthorCustomerActivityFlag", _
			 "EventCaptionText", _
			 "EventExplanationText", _
			 "Comments", _
			 "FinalistFlag", _
			 "AcceptedFlag", _
			 "FinalReviewCompletedFlag", _
			 "FinalDecisionFlag", _
			 "AddedOn", _
			 "AddedBy", _
			 "ChangedOn", _
			 "ChangedBy", _
			 "ConcurrencyId", _
			 "AuthorNotificationEmailBody", _
			 "RequiresMinimumReviewersAcceptedFlag", _
			 "RequiresMinimumReviewsCompletedFlag", _
       "ResultingAssignmentStatusCode", _
       "AuthorCanEditFlag"}

		' Properties are fetched from the type cache, keeping only those that match
		' BindableAttribute(True). PropertyDescriptorCollection.Sort returns a new collection: the
		' listed names come first in array order, then everything else alphabetically. For
		' example, a bindable ReviewTypeCodeString, if returned, would come after
		' AuthorCanEditFlag.
		Return _
			App.TypeCache.GetProperties(
        App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase)),
        {New ComponentModel.BindableAttribute(True)}).
        Sort(sort)

  End Function


#End Region

End Class

End Namespace
