Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' Members that BPAParagraph3B implements under this name; IBPAParagraph3B inherits it.
  ''' </summary>
  Public Interface IBPAInfoIssue
    Property IssueDate() As DateTime
  End Interface
End Namespace
