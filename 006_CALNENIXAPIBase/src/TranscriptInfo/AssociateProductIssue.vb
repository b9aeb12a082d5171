' Raises product-association issues on a business object and reads back the user's answer. Assert
' turns a condition code into a message and adds an issue for it. If the issue stored under the
' same key has been responded to, Assert takes that answer and removes the issue, so the next
' check starts fresh. Three codes become Information prompts with Yes and No; every other known
' code becomes a Warning.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class AssociateProductIssue
    Inherits IssueBase

    ''' <summary>
    ''' Severity and responses depend on PropertyName: prompt codes get Yes and No responses, and
    ''' anything else gets a plain warning.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject)
      MyBase.Caption = "Associate Product"
      MyBase.Message = Message
      'Parse the property name and set the severity
      Select Case PropertyName
        Case "EXAM_ALREADY_USED", "COURSE_ALREADY_USED", "LINKED_TO_TRNPROGRAM"
          MyBase.Severity = IssueSeverityEnum.Information
          Dim Response As IssueResponse
          Response = New IssueResponse(StandardResponseEnum.Yes_Ok_Enter_Continue, True, "Yes")
          MyBase.Responses.Add(Response)
          Response = New IssueResponse(StandardResponseEnum.No_Skip, True, "No")
          MyBase.Responses.Add(Response)
          ' Response now points at the No entry, so No becomes the default.
          MyBase.Responses.DefaultResponse = Response
        Case Else
          MyBase.Severity = IssueSeverityEnum.Warning
      End Select
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      ' PropertyName is not part of the key, so all issues of this type on one object share a
      ' single key.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AssociateProductIssue).FullName)
    End Function

    Public Shared Function Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String) As StandardResponseEnum
      Dim Message As String = ""
      Dim Issue As AssociateProductIssue
      ' Stays Cancel_Escape_Abort unless a responded prompt code supplies the user's answer.
      Dim Response As StandardResponseEnum = StandardResponseEnum.Cancel_Escape_Abort
      If Expression Then
        Select Case PropertyName
          Case "DUPLICATE_PRODUCT"
            Message = "This product is already associated."
          Case "EXAM_ALREADY_USED"
            Message = "This product is associated with another Exam. Do you want to continue?"
          Case "COURSE_ALREADY_USED"
            Message = "This product is associated with another Course. Do you want to continue?"
          Case "LINKED_TO_TRNPROGRAM"
            Message = "This product is already associated with a transcript program. Do you want to override?"
          Case "INVALD_SUBSYSTEM"
            Message = "Can not associate this product. The product being associated should be either Inventory, Meeting, Subscription or Miscellaneous subsystem."
          Case "NO"
            Message = "This product could not be associated to the current Exam."
          Case Else
            ' Unknown codes leave without adding anything. The function's return value was never
            ' assigned, so the caller gets the enum's default value, not Cancel_Escape_Abort.
            Exit Function
        End Select
        BusinessObject.ValidationIssues.Add(New AssociateProductIssue(BusinessObject, PropertyName, Message))
        Issue = New AssociateProductIssue(BusinessObject, PropertyName, Message)
        ' Example: EXAM_ALREADY_USED answered Yes returns Yes_Ok_Enter_Continue, while
        ' DUPLICATE_PRODUCT, even when answered, returns Cancel_Escape_Abort.
        If BusinessObject.ValidationIssues.Contains(Issue.Key) AndAlso BusinessObject.ValidationIssues(Issue.Key).Responded Then
          Select Case PropertyName
            Case "EXAM_ALREADY_USED", "COURSE_ALREADY_USED", "LINKED_TO_TRNPROGRAM" 'Get the customer response only for "EXAM_ALREADY_USED", "COURSE_ALREADY_USED", "LINKED_TO_TRNPROGRAM" 
              Response = BusinessObject.ValidationIssues(Issue.Key).Response.StandardResponseValue
          End Select
          BusinessObject.ValidationIssues.Remove(Issue.Key)
        End If
        Return Response
      End If
    End Function

  End Class
End Namespace
