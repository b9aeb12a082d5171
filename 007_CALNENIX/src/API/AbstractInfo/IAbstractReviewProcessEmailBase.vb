' Holds one e-mail entry of a review process step. AbstractReviewProcessBaseId has the same Long
' type as the step's own id, and three roles are each exposed both as an ICode and as a String.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewProcessEmailBase classes implement.
  ''' </summary>
  Public Interface IAbstractReviewProcessEmailBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractReviewProcessEmailBaseId() As Long
    Property AbstractReviewProcessBaseId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' The ICode and String forms are separate settable properties, and nothing in the interface
    ''' keeps them in step. Code that sets one should check how the implementation treats the other.
    ''' </summary>
    Property StaffOrReviewerCode() As CALNENIX.API.Core.ICode
    Property StaffOrReviewerCodeString() As String
    Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    Property ReviewerRoleCodeString() As String
    Property NotificationServiceNotificationId() As Long
    Property NotificationEmailBody() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property StaffRoleCode() As CALNENIX.API.Core.ICode
    Property StaffRoleCodeString() As String
  End Interface
End Namespace
