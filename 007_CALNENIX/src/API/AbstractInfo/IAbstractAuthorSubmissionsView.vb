' Declares a read-only joined row for one abstract submission and one of its authors. It combines
' the author's customer identity and contact fields with the submission's call, status, topic,
' category and scoring fields. Only the author link id can be written; every other member is for
' reading.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractAuthorSubmissionsView classes implement.
  ''' </summary>
  Public Interface IAbstractAuthorSubmissionsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CallTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId together identify the author as a customer. The sub id is
    ''' an Integer, not a String.
    ''' </summary>
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property EmailAddress() As String
    ReadOnly Property Phone() As String
    ReadOnly Property Fax() As String
    ReadOnly Property PrimaryAuthorFlag() As Boolean
    ReadOnly Property AuthorRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractSubmissionId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property AbstractCallCode() As String
    ReadOnly Property SubmissionTypeCode() As String
    ReadOnly Property SubmissionDate() As DateTime
    ReadOnly Property ExternalStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExternalStatusDate() As DateTime
    ReadOnly Property InternalStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InternalStatusDate() As DateTime
    ReadOnly Property AlternateSubmissionNumber() As String
    ReadOnly Property PrimaryTopicCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LengthInMinutes() As Integer
    ReadOnly Property Title() As String
    ReadOnly Property SubmissionAverageScore() As Decimal
    ''' <summary>
    ''' This is the only settable member. It is the same kind of id that the list's Fill method
    ''' takes.
    ''' </summary>
    Property AbstractSubmissionAuthorId() As Long
  End Interface
End Namespace
