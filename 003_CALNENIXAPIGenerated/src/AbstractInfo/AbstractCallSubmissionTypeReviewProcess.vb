' Defines a data-bound business object for one review process step of an abstract call's
' submission type, and the list type that contains it. Every property keeps no field of its own:
' it reads and writes through the base class's Getter and Setter, keyed by the property name, so
' the values live in the base object's storage (a DataRow when the row constructor is used). Each
' coded property has an ICode form and a String companion. The companion reads the same field by
' passing True to Getter, and writes by resolving the text through the current code's List and
' then assigning the ICode form. PropertyDescriptors exposes the bindable properties in a fixed
' order, and the whole class is compiled only when the ExcludeClass symbol is not defined.
#If Not ExcludeClass Then
Option Strict On
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo
	'''<summary>
	'''Represents an abstract call submission type review process.
	'''</summary>
	<Serializable(), Description("Abstract Call Submission Type Review Process")> _
  Public Class AbstractCallSubmissionTypeReviewProcess
Inherits BusinessObject
Implements IAbstractCallSubmissionTypeReviewProcess

''' <summary>
''' Reports AbstractCallSubmissionTypeReviewProcessList as the collection type that holds instances
''' of this object, overriding the base class's answer.
''' </summary>
Public Overrides ReadOnly Property ContainerType() As System.Type
Get
	Return GetType(AbstractCallSubmissionTypeReviewProcessList)
End Get
End Property

#Region " Business Object "

    ''' <summary>
    ''' The base class's parameterless constructor runs implicitly here, so no container, row or
    ''' schema is attached at creation.
    ''' </summary>
    Public Sub New()
        ' this form of the constructor is used to create a 
        ' new object and set up any required data structures
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is passed as the row, so the object starts attached to its container with no
        ' loaded data.
        MyBase.New(Container, Nothing)
        ' this form of the constructor is used to create an 
        ' empty object that will be initialized by the data
        ' access layer or the UI data binding.
    End Sub

    ''' <summary>
    ''' The row is handed to the base class, which is what the Getter and Setter calls below read
    ''' from and write to.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
        ' this form of the constructor is used to create an 
        ' object and load it with data from a DataRow.
    End Sub

    ''' <summary>
    ''' The schema goes straight to the base class; this constructor sets no container or row
    ''' itself.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
        ' this form of the constructor is used to create an 
        ' empty object that will be initialized by the data
        ' access layer or the UI data binding.
    End Sub

    ''' <summary>
    ''' Under the Serializable attribute this constructor is the deserialization path; passing info
    ''' and context to the base lets it restore the stored values that the properties read.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
        ' needed for serialization
    End Sub

#End Region

#Region " Initialization "

	''' <summary>
	''' Builds the descriptor list used for data binding, ordered by the name array below rather
	''' than by declaration order in the class.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		' The upper bound 33 gives 34 slots, indices 0 to 33, matching the 34 names assigned
		' below. A new bound property needs both a larger bound and a new entry, or the extra
		' assignment throws IndexOutOfRangeException.
		Dim props(33) As String

		props(0) = "AbstractCallSubmissionTypeReviewProcessId"
		props(1) = "AbstractReviewProcessBaseId"
		props(2) = "OrganizationId"
		props(3) = "OrganizationUnitId"
		props(4) = "AbstractCallCode"
		props(5) = "SubmissionTypeCode"
		props(6) = "ReviewProcessSequence"
		props(7) = "ReviewProcessEventCode"
		props(8) = "ResultingExternalStatusCode"
		props(9) = "ResultingInternalStatusCode"
		props(10) = "RequiresStaffActionFlag"
		props(11) = "AuthorCanEditFlag"
		props(12) = "NotifyAuthorFlag"
		props(13) = "AuthorNotificationServiceNotificationId"
		props(14) = "AuthorNotificationEmailBody"
		props(15) = "NotifyReviewerFlag"
		props(16) = "NotifyStaffFlag"
		props(17) = "CreateAuthorCustomerActivityFlag"
		props(18) = "EventCaptionText"
		props(19) = "EventExplanationText"
		props(20) = "Comments"
		props(21) = "FinalistFlag"
		props(22) = "AcceptedFlag"
		props(23) = "FinalReviewCompletedFlag"
		props(24) = "FinalDecisionFlag"
		props(25) = "AddedOn"
		props(26) = "AddedBy"
		props(27) = "ChangedOn"
		props(28) = "ChangedBy"
		props(29) = "ConcurrencyId"
		' Entries 30 to 33 come after the audit fields, so these four properties sort after
		' ConcurrencyId even though they are declared among the object properties.
		props(30) = "ResultingAssignmentStatusCode"
		props(31) = "RequiresMinimumReviewersInvitedFlag"
		props(32) = "RequiresMinimumReviewersAcceptedFlag"
		props(33) = "RequiresMinimumReviewsCompletedFlag"
		' This attribute array is passed to GetProperties together with the type, with Bindable
		' set to True.
		Dim attrs() As System.Attribute = { New BindableAttribute(True) }

		' The descriptors come from the type App maps to the interface, not from GetType of this
		' class. PropertyDescriptorCollection.Sort(names) puts the listed names first in array
		' order and orders any remaining descriptors after them.
		Return App.TypeCache.GetProperties( _
		  App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess)), attrs).Sort(props)

	End Function

#End Region

#Region " Property Getters and Setters "
#Region "Native Properties"

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property AbstractCallSubmissionTypeReviewProcessId() As Long Implements IAbstractCallSubmissionTypeReviewProcess.AbstractCallSubmissionTypeReviewProcessId
		Get
			' Under Option Strict the Object returned by Getter must be converted explicitly. A
			' Nothing value converts to 0 here, so an unset id reads as 0, not as missing.
			Return CType(Getter("AbstractCallSubmissionTypeReviewProcessId"), Long)
		End Get
		Set(ByVal Value As Long)
			' Value is boxed and stored under the same name the getter reads; any change tracking
			' is left to the base class's Setter.
			Setter("AbstractCallSubmissionTypeReviewProcessId", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property AbstractReviewProcessBaseId() As Long Implements IAbstractCallSubmissionTypeReviewProcess.AbstractReviewProcessBaseId
		Get
			Return CType(Getter("AbstractReviewProcessBaseId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AbstractReviewProcessBaseId", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property OrganizationId() As String Implements IAbstractCallSubmissionTypeReviewProcess.OrganizationId
		Get
			' For String properties a Nothing from Getter stays Nothing, so callers must allow a
			' null result as well as an empty one.
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property OrganizationUnitId() As String Implements IAbstractCallSubmissionTypeReviewProcess.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property AbstractCallCode() As String Implements IAbstractCallSubmissionTypeReviewProcess.AbstractCallCode
		Get
			Return CType(Getter("AbstractCallCode"), String)
		End Get
		Set(ByVal Value As String)
			Setter("AbstractCallCode", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property SubmissionTypeCode() As String Implements IAbstractCallSubmissionTypeReviewProcess.SubmissionTypeCode
		Get
			Return CType(Getter("SubmissionTypeCode"), String)
		End Get
		Set(ByVal Value As String)
			Setter("SubmissionTypeCode", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property ReviewProcessSequence() As Integer Implements IAbstractCallSubmissionTypeReviewProcess.ReviewProcessSequence
		Get
			' ReviewProcessSequence is an Integer, so a stored Nothing reads as 0 through this
			' conversion.
			Return CType(Getter("ReviewProcessSequence"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("ReviewProcessSequence", Value)
		End Set
	End Property

	<Description("A representation of the allowed process steps for this call."), _
	Category("Properties")> _
	Public Overridable Property ReviewProcessEventCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcess.ReviewProcessEventCode
		Get
			' The stored value is cast to ICode, so the field must hold an object that implements
			' ICode or Nothing. Any other type raises InvalidCastException.
			Return CType(Getter("ReviewProcessEventCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("ReviewProcessEventCode", Value)
		End Set
	End Property

	''' <summary>
	''' The String companion passes True as the second argument to Getter for the same field and
	''' casts the result to String. Unlike the ICode property, it is not Overridable.
	''' </summary>
	Public Property ReviewProcessEventCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess.ReviewProcessEventCodeString
		Get
			Return CType(Getter("ReviewProcessEventCode", True), String)
		End Get
		Set(ByVal Value As String)
			' The current code object is read first and its List is asked for Value. The resulting
			' ToCodeObject is then assigned through the ICode property, so the write still goes
			' through Setter under ReviewProcessEventCode. The lookup therefore relies on the
			' getter returning a code object at that moment.
			ReviewProcessEventCode = ReviewProcessEventCode.List(Value).ToCodeObject
		End Set
	End Property

	<Description("The external status that will apply to a request once the process step has been taken."), _
	Category("Properties")> _
	Public Overridable Property ResultingExternalStatusCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcess.ResultingExternalStatusCode
		Get
			Return CType(Getter("ResultingExternalStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("ResultingExternalStatusCode", Value)
		End Set
	End Property

	Public Property ResultingExternalStatusCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess.ResultingExternalStatusCodeString
		Get
			' This reads ResultingExternalStatusCode with the True argument, the same way as the
			' event code companion above.
			Return CType(Getter("ResultingExternalStatusCode", True), String)
		End Get
		Set(ByVal Value As String)
			' This follows the same lookup-then-assign order as the event code setter, so the new
			' value is stored under ResultingExternalStatusCode.
			ResultingExternalStatusCode = ResultingExternalStatusCode.List(Value).ToCodeObject
		End Set
	End Property

	<Description("The internal status that will apply to a request once the process step has been taken."), _
	Category("Properties")> _
	Public Overridable Property ResultingInternalStatusCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcess.ResultingInternalStatusCode
		Get
			Return CType(Getter("ResultingInternalStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("ResultingInternalStatusCode", Value)
		End Set
	End Property

	Public Property ResultingInternalStatusCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess.ResultingInternalStatusCodeString
		Get
			' This is the String view of ResultingInternalStatusCode, read through Getter with
			' True.
			Return CType(Getter("ResultingInternalStatusCode", True), String)
		End Get
		Set(ByVal Value As String)
			' The text is resolved through the current internal status code's List before being
			' assigned through the ICode setter.
			ResultingInternalStatusCode = ResultingInternalStatusCode.List(Value).ToCodeObject
		End Set
	End Property

	<Description("Indicates if the step requires a staff action (ie; to send emails to reviewers)."), _
	Category("Properties")> _
	Public Overridable Property RequiresStaffActionFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.RequiresStaffActionFlag
		Get
			' A Nothing from Getter converts to False, so an unset flag reads the same as a
			' cleared one.
			Return CType(Getter("RequiresStaffActionFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("RequiresStaffActionFlag", Value)
		End Set
	End Property

	<Description("Indicates the author can edit and submit revisions to the abstract."), _
	Category("Properties")> _
	Public Overridable Property AuthorCanEditFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.AuthorCanEditFlag
		Get
			Return CType(Getter("AuthorCanEditFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AuthorCanEditFlag", Value)
		End Set
	End Property

	<Description("Indicates that the Author will be notified as part of the process."), _
	Category("Properties")> _
	Public Overridable Property NotifyAuthorFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.NotifyAuthorFlag
		Get
			Return CType(Getter("NotifyAuthorFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("NotifyAuthorFlag", Value)
		End Set
	End Property

	<Description("Email Notification for the Author to be send than this Event."), _
	Category("Properties")> _
	Public Overridable Property AuthorNotificationServiceNotificationId() As Long Implements IAbstractCallSubmissionTypeReviewProcess.AuthorNotificationServiceNotificationId
		Get
			' This notification id is a Long, so an unset value reads as 0 rather than Nothing.
			Return CType(Getter("AuthorNotificationServiceNotificationId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AuthorNotificationServiceNotificationId", Value)
		End Set
	End Property

	<Description("Email Body Text if the Author's Notification supports it."), _
	Category("Properties")> _
	Public Overridable Property AuthorNotificationEmailBody() As String Implements IAbstractCallSubmissionTypeReviewProcess.AuthorNotificationEmailBody
		Get
			' The body text is stored as given, with no trimming or length check in this class.
			Return CType(Getter("AuthorNotificationEmailBody"), String)
		End Get
		Set(ByVal Value As String)
			Setter("AuthorNotificationEmailBody", Value)
		End Set
	End Property

	<Description("Indicates that the Reviewer will be notified as part of the process."), _
	Category("Properties")> _
	Public Overridable Property NotifyReviewerFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.NotifyReviewerFlag
		Get
			Return CType(Getter("NotifyReviewerFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("NotifyReviewerFlag", Value)
		End Set
	End Property

	<Description("Indicates that the Staff will be notified as part of the process."), _
	Category("Properties")> _
	Public Overridable Property NotifyStaffFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.NotifyStaffFlag
		Get
			Return CType(Getter("NotifyStaffFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("NotifyStaffFlag", Value)
		End Set
	End Property

	<Description("Indicates a customer activity (for tracking) will be created for the author when this status is used."), _
	Category("Properties")> _
	Public Overridable Property CreateAuthorCustomerActivityFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.CreateAuthorCustomerActivityFlag
		Get
			Return CType(Getter("CreateAuthorCustomerActivityFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("CreateAuthorCustomerActivityFlag", Value)
		End Set
	End Property

	<Description("Caption used in the Author's Workflow."), _
	Category("Properties")> _
	Public Overridable Property EventCaptionText() As String Implements IAbstractCallSubmissionTypeReviewProcess.EventCaptionText
		Get
			Return CType(Getter("EventCaptionText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("EventCaptionText", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property EventExplanationText() As String Implements IAbstractCallSubmissionTypeReviewProcess.EventExplanationText
		Get
			Return CType(Getter("EventExplanationText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("EventExplanationText", Value)
		End Set
	End Property

	<Description("Shows in the workflow if the process/step requires a comment."), _
	Category("Properties")> _
	Public Overridable Property Comments() As String Implements IAbstractCallSubmissionTypeReviewProcess.Comments
		Get
			Return CType(Getter("Comments"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property

	<Description("Indicates this step is the selection of Finalists."), _
	Category("Properties")> _
	Public Overridable Property FinalistFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.FinalistFlag
		Get
			Return CType(Getter("FinalistFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("FinalistFlag", Value)
		End Set
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable Property AcceptedFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.AcceptedFlag
		Get
			Return CType(Getter("AcceptedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AcceptedFlag", Value)
		End Set
	End Property

	<Description("Indicates the step or process is review completed. This flag is used for compatibility."), _
	Category("Properties")> _
	Public Overridable Property FinalReviewCompletedFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.FinalReviewCompletedFlag
		Get
			Return CType(Getter("FinalReviewCompletedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("FinalReviewCompletedFlag", Value)
		End Set
	End Property

	<Description("Indicates the step or process is a Final Decision."), _
	Category("Properties")> _
	Public Overridable Property FinalDecisionFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.FinalDecisionFlag
		Get
			Return CType(Getter("FinalDecisionFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("FinalDecisionFlag", Value)
		End Set
	End Property

	''' <summary>
	''' AddedOn has no setter, so it can only be filled by whatever loads the base storage. An unset
	''' value converts to the default Date value.
	''' </summary>
	<Description(""), _
	Category("Properties")> _
	Public Overridable ReadOnly Property AddedOn() As Date Implements IAbstractCallSubmissionTypeReviewProcess.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractCallSubmissionTypeReviewProcess.AddedBy
		Get
			' AddedBy, ChangedOn and ChangedBy are read-only in the same way as AddedOn.
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable ReadOnly Property ChangedOn() As Date Implements IAbstractCallSubmissionTypeReviewProcess.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractCallSubmissionTypeReviewProcess.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	<Description(""), _
	Category("Properties")> _
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractCallSubmissionTypeReviewProcess.ConcurrencyId
		Get
			' ConcurrencyId is read-only here. A Nothing from Getter reads as 0.
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

#End Region 'Native Properties

#Region "Object Properties"

	''' <summary>
	''' This property and the two Info properties at the end are not among the names passed to Sort.
	''' If GetProperties returns them, they are ordered after the 34 listed names.
	''' </summary>
	<Description(""), _
	Category("Objects")> _
	Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewProcessEmails() As IAbstractCallSubmissionTypeReviewProcessEmails Implements IAbstractCallSubmissionTypeReviewProcess.AbstractCallSubmissionTypeReviewProcessEmails
		Get
			' The child email collection is fetched by name from Getter and cast to its interface.
			' This class never assigns it.
			Return CType(Getter("AbstractCallSubmissionTypeReviewProcessEmails"), IAbstractCallSubmissionTypeReviewProcessEmails)
		End Get
	End Property

	<Description("The assignment status that will apply to a request once the process step has been taken."), _
	Category("Objects")> _
	Public Overridable Property ResultingAssignmentStatusCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcess.ResultingAssignmentStatusCode
		Get
			' This is declared among the object properties, but it is stored and cast exactly like
			' the other ICode status codes.
			Return CType(Getter("ResultingAssignmentStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("ResultingAssignmentStatusCode", Value)
		End Set
	End Property

	Public Property ResultingAssignmentStatusCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess.ResultingAssignmentStatusCodeString
		Get
			' This is the String view of ResultingAssignmentStatusCode, read through Getter with
			' True.
			Return CType(Getter("ResultingAssignmentStatusCode", True), String)
		End Get
		Set(ByVal Value As String)
			' As with the other companions, the current assignment status code supplies the List
			' used to resolve Value before the ICode setter stores the result.
			ResultingAssignmentStatusCode = ResultingAssignmentStatusCode.List(Value).ToCodeObject
		End Set
	End Property

	<Description("Indicates the required number of reviews have been invited."), _
	Category("Objects")> _
	Public Overridable Property RequiresMinimumReviewersInvitedFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.RequiresMinimumReviewersInvitedFlag
		Get
			' This Boolean flag is stored by name like the native flags, although it is declared
			' among the object properties. An unset value reads as False.
			Return CType(Getter("RequiresMinimumReviewersInvitedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("RequiresMinimumReviewersInvitedFlag", Value)
		End Set
	End Property

	<Description("Indicates the required number of reviews have been accepted."), _
	Category("Objects")> _
	Public Overridable Property RequiresMinimumReviewersAcceptedFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.RequiresMinimumReviewersAcceptedFlag
		Get
			' This flag is stored and read by name like the one above, and an unset value also
			' reads as False.
			Return CType(Getter("RequiresMinimumReviewersAcceptedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("RequiresMinimumReviewersAcceptedFlag", Value)
		End Set
	End Property

	<Description("Indicates the required number of reviews have been completed."), _
	Category("Objects")> _
	Public Overridable Property RequiresMinimumReviewsCompletedFlag() As Boolean Implements IAbstractCallSubmissionTypeReviewProcess.RequiresMinimumReviewsCompletedFlag
		Get
			' This is the last of the names in the sort array (index 33), so it is the last
			' property in the bound order.
			Return CType(Getter("RequiresMinimumReviewsCompletedFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("RequiresMinimumReviewsCompletedFlag", Value)
		End Set
	End Property

	<Description(""), _
	Category("Objects")> _
	Public Overridable ReadOnly Property AbstractReviewProcessBaseInfo() As IAbstractReviewProcessBase Implements IAbstractCallSubmissionTypeReviewProcess.AbstractReviewProcessBaseInfo
  Get
   ' The related base process object is fetched by name and cast to IAbstractReviewProcessBase. A
   ' stored object of any other type raises InvalidCastException.
   Return CType(Getter("AbstractReviewProcessBaseInfo"), IAbstractReviewProcessBase)
  End Get
 End Property

  <Description(""), _
  Category("Objects")> _
  Public Overridable ReadOnly Property AbstractCallSubmissionTypeInfo() As IAbstractCallSubmissionType Implements IAbstractCallSubmissionTypeReviewProcess.AbstractCallSubmissionTypeInfo
   Get
    ' The owning submission type object is likewise fetched by name from Getter and is read-only
    ' on this class.
    Return CType(Getter("AbstractCallSubmissionTypeInfo"), IAbstractCallSubmissionType)
   End Get
  End Property

#End Region  'Object Properties
#End Region  'Property Getters and Setters

End Class
End Namespace
#End If
