' Extends the generated review-process email record in two ways. Choosing a base email template
' copies that template's recipient role and notification settings onto the record. The role code
' fields are also made required according to whether the email goes to staff or to reviewers. The
' same pair of Required rules is applied in four places: the StaffOrReviewerCode setter, BuildRow,
' OnFillComplete and AutoPopulateFields, so the flags agree with StaffOrReviewerCode however the
' value arrives. Setting the base email ID drives AutoPopulateFields, which compares the base
' template with the parent review process step.
Imports System.Runtime.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core


Namespace AbstractInfo
  <Serializable()>
  Public Class AbstractCallSubmissionTypeReviewProcessEmail
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeReviewProcessEmail

#Region "Property"
#Region "Overrides"

    ''' <summary>
    ''' A value of zero or less is stored as null rather than as the number, and either way the
    ''' dependent fields are then copied or cleared by AutoPopulateFields.
    ''' </summary>
    Public Overrides Property AbstractReviewProcessEmailBaseId As Long
      Get
        Return MyBase.AbstractReviewProcessEmailBaseId
      End Get
      Set(value As Long)
        If value > 0 Then
          MyBase.AbstractReviewProcessEmailBaseId = value
        Else
          MyBase.SetNull("AbstractReviewProcessEmailBaseId")
        End If
        AutoPopulateFields()
      End Set
    End Property

    Public Overrides Property StaffOrReviewerCode As ICode
      Get
        Return MyBase.StaffOrReviewerCode
      End Get
      Set(value As ICode)
        MyBase.StaffOrReviewerCode = value
        ' At most one of the two role codes is required at a time: REVIEWER makes ReviewerRoleCode
        ' required, STAFF makes StaffRoleCode required, and any other code, or none, leaves both
        ' optional.
        MyBase.Required("ReviewerRoleCode") = StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
        MyBase.Required("StaffRoleCode") = StringsEqual(StaffOrReviewerCodeString, "STAFF")
      End Set
    End Property


#End Region

#End Region

#Region "Constructors"

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region


#Region "MI.Workspace Interface"

    ''' <summary>
    ''' Applies the role Required rules once the base has built the row, so a new record starts with
    ''' flags matching its StaffOrReviewerCode.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      MyBase.Required("ReviewerRoleCode") = StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
      MyBase.Required("StaffRoleCode") = StringsEqual(StaffOrReviewerCodeString, "STAFF")
    End Sub

    ''' <summary>
    ''' Property change notification is switched off while the Required flags are recomputed for the
    ''' loaded data, and switched back on at the end.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()

      MyBase.Required("ReviewerRoleCode") = StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
      MyBase.Required("StaffRoleCode") = StringsEqual(StaffOrReviewerCodeString, "STAFF")
      DisableNotifyPropertyChange = False
    End Sub

#End Region

#Region "Private Methods"

    Private Sub AutoPopulateFields()

      ' Copies the template only when it belongs to the same base process as the parent step.
      ' Otherwise the fields are reset even though a base email ID was kept. The role Required
      ' states are set again after either branch, because MyBase bypasses the
      ' override.
      If (AbstractReviewProcessEmailBaseInfo IsNot Nothing) AndAlso
         (AbstractCallSubmissionTypeReviewProcessInfo IsNot Nothing AndAlso
         AbstractReviewProcessEmailBaseInfo.AbstractReviewProcessBaseId = AbstractCallSubmissionTypeReviewProcessInfo.AbstractReviewProcessBaseId) Then

        'Auto populate following fields: 
        MyBase.StaffOrReviewerCode = AbstractReviewProcessEmailBaseInfo.StaffOrReviewerCode
        MyBase.ReviewerRoleCode = AbstractReviewProcessEmailBaseInfo.ReviewerRoleCode
        MyBase.StaffRoleCode = AbstractReviewProcessEmailBaseInfo.StaffRoleCode
        MyBase.NotificationserviceNotificationId = AbstractReviewProcessEmailBaseInfo.NotificationServiceNotificationId
        MyBase.NotificationEmailBody = AbstractReviewProcessEmailBaseInfo.NotificationEmailBody

      Else
        ' The existing code objects are reset by calling ResetCodeValue on them rather than being
        ' replaced with new ones.
        MyBase.StaffOrReviewerCode.ResetCodeValue()
        MyBase.ReviewerRoleCode.ResetCodeValue()
        MyBase.StaffRoleCode.ResetCodeValue()
        MyBase.SetNull("NotificationserviceNotificationId")
        MyBase.NotificationEmailBody = ""
      End If
      MyBase.Required("ReviewerRoleCode") = StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
      MyBase.Required("StaffRoleCode") = StringsEqual(StaffOrReviewerCodeString, "STAFF")

    End Sub
#End Region

  End Class
End Namespace
