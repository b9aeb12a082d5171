Namespace TranscriptInfo
  ''' <summary>
  ''' Names of the subscription issue properties that the transcript rules set, lock and look up by name.
  ''' </summary>
  Public NotInheritable Class SubscriptionIssueFieldNames
    Public Const IssueDate As String = "IssueDate"
    Public Const IssueSeq As String = "IssueSeq"

    Private Sub New()
    End Sub
  End Class
End Namespace
