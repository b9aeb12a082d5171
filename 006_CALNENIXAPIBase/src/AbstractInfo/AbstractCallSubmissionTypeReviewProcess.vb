' Copies a chosen base review process template into a submission type's review step, or clears
' those fields when no template is available. Setting AbstractReviewProcessBaseId stores or nulls
' the ID and then calls AutoPopulateFields. That method reads the inherited
' AbstractReviewProcessBaseInfo and writes each templated field through MyBase. Separately, the
' author notification ID is kept required exactly when NotifyAuthorFlag is True. That rule is
' reapplied wherever the flag can change or a row is created or loaded.
Imports System.Runtime.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core


Namespace AbstractInfo
  ''' <summary>
  ''' A review process step for a submission type, filled from a base review process template.
  ''' </summary>
  <Serializable()>
  Public Class AbstractCallSubmissionTypeReviewProcess
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeReviewProcess

#Region "Property"

#Region "Overrides"
    ''' <summary>
    ''' Overridden so that every change to the template ID cascades into the templated fields. For
    ''' example, assigning 0 stores null. If AbstractReviewProcessBaseInfo is then Nothing, every
    ''' templated field is cleared.
    ''' </summary>
    Public Overrides Property AbstractReviewProcessBaseId As Long
      Get
        Return MyBase.AbstractReviewProcessBaseId
      End Get
      Set(value As Long)
        ' Zero or negative values are stored as null. Each assignment re-runs AutoPopulateFields,
        ' which overwrites or resets every templated field.
        If value > 0 Then
          MyBase.AbstractReviewProcessBaseId = value
        Else
          MyBase.SetNull("AbstractReviewProcessBaseId")
        End If
        ' Runs after the ID is written on both branches, so a reset to null still clears the
        ' templated fields instead of leaving the old template's values behind.
        AutoPopulateFields()
      End Set
    End Property

    Public Overrides Property NotifyAuthorFlag As Boolean
      Get
        Return MyBase.NotifyAuthorFlag
      End Get
      Set(value As Boolean)
        ' Written through MyBase first, so the Required line below reads the new value back
        ' through the getter.
        MyBase.NotifyAuthorFlag = value
        ' The notification ID is required exactly when the author is notified. BuildRow and
        ' OnFillComplete apply the same rule to built and loaded rows.
        Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag
      End Set
    End Property

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Deserialization constructor for the Serializable type; it passes the stored state straight
    ''' to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow inside the given collection rather than building a new one.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region


#Region "MI.Workspace Interface"

    ''' <summary>
    ''' The base builds the row first, so the Required rule applies to the new row's starting
    ''' NotifyAuthorFlag value.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag
    End Sub

    Public Overrides Sub OnFillComplete()
      ' Property-change notifications are suppressed while the base fill and the Required update
      ' run. Loaded values therefore do not raise change events, and notifications are re-enabled
      ' on the last line.
      DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()
      Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag
      DisableNotifyPropertyChange = False
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Writes go through MyBase, so overridden setters are not re-entered. The notification ID
    ''' Required state is therefore refreshed explicitly at the end.
    ''' </summary>
    Private Sub AutoPopulateFields()

      ' When a template is available, every templated field is overwritten with the template's
      ' value. Any earlier edits to those fields are discarded.
      If AbstractReviewProcessBaseInfo IsNot Nothing Then

        'Auto populate following fields: 
        '(in alphabectic order)
        MyBase.ReviewProcessSequence = AbstractReviewProcessBaseInfo.ReviewProcessSequence
        MyBase.ReviewProcessEventCode = AbstractReviewProcessBaseInfo.ReviewProcessEventCode
        MyBase.ResultingExternalStatusCode = AbstractReviewProcessBaseInfo.ResultingExternalStatusCode
        MyBase.ResultingInternalStatusCode = AbstractReviewProcessBaseInfo.ResultingInternalStatusCode
        MyBase.ResultingAssignmentStatusCode = AbstractReviewProcessBaseInfo.ResultingAssignmentStatusCode
        MyBase.AuthorNotificationServiceNotificationId = AbstractReviewProcessBaseInfo.AuthorNotificationServiceNotificationId
        MyBase.AuthorNotificationEmailBody = AbstractReviewProcessBaseInfo.AuthorNotificationEmailBody
        MyBase.RequiresStaffActionFlag = AbstractReviewProcessBaseInfo.RequiresStaffActionFlag
        MyBase.AuthorCanEditFlag = AbstractReviewProcessBaseInfo.AuthorCanEditFlag
        MyBase.NotifyAuthorFlag = AbstractReviewProcessBaseInfo.NotifyAuthorFlag
        MyBase.NotifyReviewerFlag = AbstractReviewProcessBaseInfo.NotifyReviewerFlag
        MyBase.NotifyStaffFlag = AbstractReviewProcessBaseInfo.NotifyStaffFlag
        MyBase.CreateAuthorCustomerActivityFlag = AbstractReviewProcessBaseInfo.CreateAuthorCustomerActivityFlag
        MyBase.FinalistFlag = AbstractReviewProcessBaseInfo.FinalistFlag
        MyBase.AcceptedFlag = AbstractReviewProcessBaseInfo.AcceptedFlag
        MyBase.FinalReviewCompletedFlag = AbstractReviewProcessBaseInfo.FinalReviewCompletedFlag
        MyBase.FinalDecisionFlag = AbstractReviewProcessBaseInfo.FinalDecisionFlag
        MyBase.RequiresMinimumReviewersInvitedFlag = AbstractReviewProcessBaseInfo.RequiresMinimumReviewersInvitedFlag
        MyBase.RequiresMinimumReviewersAcceptedFlag = AbstractReviewProcessBaseInfo.RequiresMinimumReviewersAcceptedFlag
        MyBase.RequiresMinimumReviewsCompletedFlag = AbstractReviewProcessBaseInfo.RequiresMinimumReviewsCompletedFlag
        MyBase.EventCaptionText = AbstractReviewProcessBaseInfo.EventCaptionText
        MyBase.EventExplanationText = AbstractReviewProcessBaseInfo.EventExplanationText
        MyBase.Comments = AbstractReviewProcessBaseInfo.Comments

      Else
        ' With no base process, codes are reset, IDs nulled, text emptied and flags cleared.
        MyBase.SetNull("ReviewProcessSequence")
        ' Code fields are reset in place through ResetCodeValue rather than replaced, unlike the
        ' other fields, which are assigned or nulled.
        MyBase.ReviewProcessEventCode.ResetCodeValue()
        MyBase.ResultingExternalStatusCode.ResetCodeValue()
        MyBase.ResultingInternalStatusCode.ResetCodeValue()
        MyBase.ResultingAssignmentStatusCode.ResetCodeValue()
        MyBase.SetNull("AuthorNotificationServiceNotificationId")
        MyBase.AuthorNotificationEmailBody = ""
        MyBase.RequiresStaffActionFlag = False
        MyBase.AuthorCanEditFlag = False
        MyBase.NotifyAuthorFlag = False
        MyBase.NotifyReviewerFlag = False
        MyBase.NotifyStaffFlag = False
        MyBase.CreateAuthorCustomerActivityFlag = False
        MyBase.FinalistFlag = False
        MyBase.AcceptedFlag = False
        MyBase.FinalReviewCompletedFlag = False
        MyBase.FinalDecisionFlag = False
        MyBase.RequiresMinimumReviewersInvitedFlag = False
        MyBase.RequiresMinimumReviewersAcceptedFlag = False
        MyBase.RequiresMinimumReviewsCompletedFlag = False
        MyBase.EventCaptionText = ""
        MyBase.EventExplanationText = ""
        MyBase.Comments = ""
      End If
      ' Runs after either branch. After the clearing branch NotifyAuthorFlag is False, so the
      ' notification ID stops being required. After copying a template whose flag is True, the ID
      ' becomes required.
      Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag

    End Sub
#End Region

  End Class
End Namespace
