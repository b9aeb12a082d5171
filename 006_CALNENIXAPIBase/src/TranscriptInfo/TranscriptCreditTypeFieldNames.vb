Namespace TranscriptInfo
  ''' <summary>
  ''' Names of the transcript credit type properties that the transcript rules set, lock and look up by name.
  ''' </summary>
  Public NotInheritable Class TranscriptCreditTypeFieldNames
    Public Const ProgramId As String = "ProgramId"

    Private Sub New()
    End Sub
  End Class
End Namespace
