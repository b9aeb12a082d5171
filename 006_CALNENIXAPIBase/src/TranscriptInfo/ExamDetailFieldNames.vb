Namespace TranscriptInfo
  ''' <summary>
  ''' Names of the exam detail properties that the transcript rules set, lock and look up by name.
  ''' </summary>
  Public NotInheritable Class ExamDetailFieldNames
    Public Const ExamCode As String = "ExamCode"
    Public Const TestCode As String = "TestCode"

    Private Sub New()
    End Sub
  End Class
End Namespace
